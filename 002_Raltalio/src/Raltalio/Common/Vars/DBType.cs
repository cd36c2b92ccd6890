namespace Raltalio.Common.Vars
{
    /// <summary>
    /// Chooses the leading string in BuildConnectionString; only Application has its own branch.
    /// </summary>
    public enum DBType : int
    {
        Application = 0,
        User = 1,
    }
}
