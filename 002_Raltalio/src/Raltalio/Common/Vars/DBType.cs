namespace Raltalio.Common.Vars
{
    /// <summary>
    /// Chooses the leading string in BuildConnectionString; only Application has its own branch.
    /// The other names are the ones the callers use: App and AppDB are the application database,
    /// UserDB, SQLite and UserIndividual the user database.
    /// </summary>
    public enum DBType : int
    {
        Application = 0,
        User = 1,
        App = Application,
        AppDB = Application,
        UserDB = User,
        SQLite = User,
        UserIndividual = User,
    }
}
