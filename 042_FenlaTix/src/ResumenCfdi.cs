namespace FenlaTix
{
    /// <summary>
    /// Summary slot the facades expose; nothing in the library fills it.
    /// </summary>
    public class ResumenCfdi
    {
    }
}
