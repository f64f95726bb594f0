namespace VelleVo.Classes
{
    public static class clsMain
    {
        // The repository's back end, as the rights queries tell them apart (Oracle takes TIMESTAMP literals).
        public enum DataBase
        {
            Oracle = 3,
            MSSQL = 9
        }
    }
}
