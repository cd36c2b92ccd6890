namespace Raltalio.ViewModel
{
    /// <summary>
    /// The splash screen's view model as App registers it with the ServiceLocator.
    /// </summary>
    public interface ISplash
    {
    }
}
