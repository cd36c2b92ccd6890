namespace Raltalio.ViewModel
{
    /// <summary>
    /// The screen shown in the main window's middle border or in the dashboard. None comes first:
    /// it is the value before any navigation.
    /// </summary>
    public enum EnumNavigate
    {
        None,
        Login,
        Validation,
        LoginProcessing,
        About,
        DashboardMain,
        DashboardAutoFollowBack,
        DashboardUnFollowers,
        DashboardWUM,
        DashboardSettings,
    }

    /// <summary>
    /// The busy indicator the dashboard shows; None hides them all.
    /// </summary>
    public enum EnumNavigateLoading
    {
        None,
        General,
        DashboardAutoFollowBack_Follow,
    }

    /// <summary>
    /// The filter of the follow-back list. None comes first, so a list not yet shown differs from
    /// every filter and its first refresh builds the view.
    /// </summary>
    public enum ENUMFollowBackType
    {
        None,
        All,
        Bots,
        Excluded,
        Blocked,
    }
}
