/*
 * Declares the contracts shared by a plugin host and its plugins: the app hands out a document
 * that draws lines in a pen color, a named plugin runs against that app, and layer collections
 * expose data layers by index and count.
 */
using System;
using WeldeNor;
using System.Drawing;
using System.Diagnostics.CodeAnalysis;
using System.Resources;
using System.Runtime.InteropServices;
namespace WeldeNor
{
	/// <summary>
	/// Members start at 1, so default(Layertype), which is zero, matches no named value.
	/// </summary>
	public enum Layertype
	{
		Signal = 1,
		Soldermask = 2,
		Silkscreen = 3,
		Parts = 4,
	}
	public interface IGCDoc
	{
		/// <summary>
		/// ValueType lets any boxed struct be passed as an endpoint.
		/// </summary>
		void DrawLine(ValueType p1, ValueType p2);
		void SetPenColor(Color c);
		Color GetPenColor();
	}
	public interface IGCApp
	{
		IGCDoc GetDocument();
	}
	public interface IGCPlugin
	{
		string Name {get;set;}
		void Run(IGCApp iGcApp);
	}
	public interface IDatalayer
	{
		string Name { get; set; }
		string LayerGroupText { get; set; }
	}
	public interface ILayerGroup
	{
		IDatalayer this[int nth] { get; }
		int Count { get; }
		string Text { get; set; }
	}
	public interface IUnassignedLayers
	{
		IDatalayer this[int nth] { get; }
		int Count { get; }
	}
	public interface IHoleRoutLayers
	{
		IDatalayer this[int nth] { get; }
		int Count { get; }
	}
	public interface IPhysicalLayer
	{
		string Name { get; set; }
		IDatalayer GetNthDataLayer(int nth);
		int Count { get; }
	}
	public interface IPhysicalLayers
	{
		IPhysicalLayer this[int nth] { get; }
		int Count { get; }
	}
	public interface IPadList
	{
		/// <summary>
		/// U1 marshals each of these bool results as a single byte for unmanaged callers, not the
		/// default four-byte form.
		/// </summary>
		[return: MarshalAs(UnmanagedType.U1)]
		bool Next();
		[return: MarshalAs(UnmanagedType.U1)]
		bool Prev();
		[return: MarshalAs(UnmanagedType.U1)]
		bool First();
		[return: MarshalAs(UnmanagedType.U1)]
		bool Last();
		double x {get;set;}
		double y {get;set;}
	}
}
namespace WeldeNor
{
	public class Class1{}
} // WeldeNor
