namespace Raltalio.CommonClass
{
    public delegate void SelectAllEventHandler(ITextBoxController sender);

    public delegate void FocusEventHandler(ITextBoxController sender);

    /// <summary>
    /// A view model that asks the text box bound to it (AttachProperties.TextBoxController) to
    /// select its text or to take the focus, without holding a reference to the text box.
    /// </summary>
    public interface ITextBoxController
    {
        event SelectAllEventHandler SelectAll;

        event FocusEventHandler Focus;
    }
}
