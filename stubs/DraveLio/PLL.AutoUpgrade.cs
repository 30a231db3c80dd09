// Stand-in for the Selleno.DraveLio platform (namespace Selleno.DraveLio.PLL.AutoUpgrade), which the tree does not hold:
// only the member that UIL.PDMLogin LiveUpDateCommFunc.AutoLiveUpdate calls. There is no upgrade FTP server here: nothing is newer.
namespace Selleno.DraveLio.PLL.AutoUpgrade
{
    public class PLLiveUpdate
    {
        // True when the upgrade server holds newer files than this machine (the list would go to cmdFileName).
        public static bool IsNeedLiveUpdate(string ftpAddress, string ftpPort, string ftpUser, string ftpPassword, string cmdFileName)
        {
            return false;
        }
    }
}
