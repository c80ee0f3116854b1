using System;
using System.Windows.Input;

namespace WeldeNorHelper
{
    /// <summary>
    /// A menu command: what it does, when it may run, and its menu text. ICommand lives in
    /// System.dll, so the commands load without WPF; CanExecuteChanged is raised only by
    /// RaiseCanExecuteChanged (no WPF CommandManager).
    /// </summary>
    public class RelayCommand : ICommand
    {
        private readonly Action<object> _execute;
        private readonly Predicate<object> _canExecute;

        public RelayCommand(Action<object> execute, Predicate<object> canExecute = null)
        {
            _execute = execute ?? throw new ArgumentNullException(nameof(execute));
            _canExecute = canExecute;
        }

        public string MenuHeader { get; set; } = "";

        public string MenuToolTip { get; set; } = "";

        public event EventHandler CanExecuteChanged;

        public bool CanExecute(object parameter)
        {
            return _canExecute == null || _canExecute(parameter);
        }

        public void Execute(object parameter)
        {
            _execute(parameter);
        }

        public void RaiseCanExecuteChanged()
        {
            CanExecuteChanged?.Invoke(this, EventArgs.Empty);
        }
    }
}
