/// <summary>
/// Connects a native CGC2000Doc pointer to the plug-in interfaces. MyScribApp hands plug-ins a
/// MyScribDoc, which forwards line drawing to Module1.DocDrawLine along with a pen colour it keeps
/// itself, black until SetPenColor changes it.
/// </summary>
class MyScribDoc : WeldeNor.IGCDoc
{
    unsafe private CGC2000Doc* m_ScribDoc;
    public unsafe MyScribDoc(CGC2000Doc* scribDoc)
    {
        m_ScribDoc = scribDoc;
    }

    private System.Drawing.Color m_PenColor = System.Drawing.Color.Black;

    /// <summary>Draws a line between two points (any point struct) in the document's view.</summary>
    public virtual unsafe void DrawLine(System.ValueType p1, System.ValueType p2)
    {
        Module1.DocDrawLine(m_ScribDoc, p1, p2, m_PenColor);
    }

    public virtual void SetPenColor(System.Drawing.Color c)
    {
        m_PenColor = c;
    }

    public virtual System.Drawing.Color GetPenColor()
    {
        return m_PenColor;
    }
};

class MyScribApp : WeldeNor.IGCApp
{

    MyScribDoc m_ScribDoc;
    public unsafe MyScribApp(CGC2000Doc* scribDoc)
    {
        // There is one wrapper per app, so every GetDocument call returns the same object and a
        // pen colour set through it persists.
        m_ScribDoc = new MyScribDoc(scribDoc);
    }

    public virtual WeldeNor.IGCDoc GetDocument( )
    {

        return m_ScribDoc;
    }

}
