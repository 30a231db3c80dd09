// Stands in for ProtelAD6SignAddin, the add-in that stamps signatures into a Protel schematic, as
// UIL.Common FileSignature.ProtelSignProcess calls it: read the stamp layout (structure.mod), place its
// items on the schematic, write the filled items into the file. The add-in can't be had, so no
// stamp item is found and the schematic is left as it is.
using System.Collections;
using System.Drawing;
using System.Text;

namespace ProtelAD6SignAddin
{
    public class ImpModItem { }

    public class SgnInfo
    {
        public string strItemName = "";
        public int flagSgnType;        // 0 picture, 1 text
        public string strTxtContent = "";
        public string strFullPath = "";
        public string strFileName = "";
    }

    public class SignProtelSch
    {
        public void ParseMod(string modFile, ref Size szSch, ref ImpModItem baseSgnInfo, ref ImpModItem fileSign, ref ArrayList allItemInfo)
        {
            allItemInfo = new ArrayList();
        }

        public ArrayList transLocation(string schFile, Size szSch, ImpModItem baseSgnInfo, ImpModItem fileSign, ArrayList allItemInfo, ref string errMsg)
        {
            return new ArrayList();
        }

        public void signSchFile(string schFile, ArrayList sgnInfos, object options, ref string commandOutput, StringBuilder binaryText) { }
    }
}
