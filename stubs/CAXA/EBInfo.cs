// Stands in for CAXAINFOLib (CAXA's EBInfo COM object, which reads the title block, the parts list
// (BOM) and the paper of a CAXA .exb drawing) as UIL.Integration FrmPutIn, UIL.Common UilCommFunc/FileSignature and
// Selleno.DraveLio.PLL.Product2 CaxaCatchFile call it. The CAXA reader can't be had, so every drawing answers with no title
// block, no BOM and no paper: counts 0, empty strings.
namespace CAXAINFOLib
{
    public interface IEBXmlInfo
    {
        void OpenFile(string fileName);
        void GetHeaderInfo(out int count, out string header);
        bool CheckBomInfo();
        void GetBomInfo(out int count, out string rows);
        void GetBomHeaderInfo(out int count, out string header);
        void CloseFile();
    }

    public class EBInfoClass : IEBXmlInfo
    {
        public void OpenFile(string fileName) { }
        public void CloseFile() { }

        /// <summary>Title block as "name^value&amp;name^value..."; none here.</summary>
        public void GetHeaderInfo(out int count, out string header) { count = 0; header = ""; }

        /// <summary>Whether the drawing has a parts list; none here.</summary>
        public bool CheckBomInfo() { return false; }

        /// <summary>Parts-list rows as "field^field&amp;field^field..."; none here.</summary>
        public void GetBomInfo(out int count, out string rows) { count = 0; rows = ""; }

        /// <summary>Parts-list column titles as "title^title..."; none here.</summary>
        public void GetBomHeaderInfo(out int count, out string header) { count = 0; header = ""; }

        /// <summary>Paper size, scale and the scale's text; no paper here.</summary>
        public void GetPaperSizeAndScale(out double paperSize, out double scale, out string scaleText)
        {
            paperSize = 0; scale = 0; scaleText = "";
        }

        /// <summary>Reads title block and BOM of fileName in one go (into bomTempFile); nothing is read here.</summary>
        public void GetHeaderAndBomInfo(string fileName, string bomTempFile) { }
    }

    /// <summary>The name that VB callers create (New EBInfo).</summary>
    public class EBInfo : EBInfoClass { }
}
