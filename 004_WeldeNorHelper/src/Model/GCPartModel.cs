/*
 * Wraps a Part as the GCPart returned by GCPartsExtensionFunction.GetGCPart, and exposes its
 * Refdes for binding. Writes go through GCPart.UpdatePartNumber and then raise PropertyChanged.
 */
using WeldeNor;
using System.ComponentModel;
using System.Runtime.CompilerServices;

namespace WeldeNorHelper.Model
{
    public class GCPartModel : INotifyPropertyChanged
    {
        GCPart gcpart;
        public GCPartModel(Part part)
        {
            gcpart = GCPartsExtensionFunction.GetGCPart(part);
            OnPropertyChanged();
        }
        public string RefDes
        {
            get { return gcpart.Refdes; }
            set
            {
                // The value is trimmed before it is passed on, so " R12 " is stored as "R12". A
                // null value throws at Trim.
                gcpart.UpdatePartNumber(value.Trim(), true);
                OnPropertyChanged();
            }
        }

        public event PropertyChangedEventHandler PropertyChanged;
        private void OnPropertyChanged([CallerMemberName] string PropertyName = null)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(PropertyName));
        }
    }
}
