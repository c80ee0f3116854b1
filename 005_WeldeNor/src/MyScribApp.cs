class MyScribDoc : WeldeNor.IGCDoc
{
    unsafe private CGC2000Doc* m_ScribDoc;
    /// <summary>
    /// Stores the native document pointer; nothing here frees or copies it.
    /// </summary>
    public unsafe MyScribDoc(CGC2000Doc* scribDoc)
    {
        m_ScribDoc = scribDoc;
    }
};

class MyScribApp : WeldeNor.IGCApp
{

    MyScribDoc m_ScribDoc;
    public unsafe MyScribApp(CGC2000Doc* scribDoc)
    {
        m_ScribDoc = new MyScribDoc(scribDoc);
    }

    public virtual WeldeNor.IGCDoc GetDocument( )
    {

        return m_ScribDoc;
    }

}
