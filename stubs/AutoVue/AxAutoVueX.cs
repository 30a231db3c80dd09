// Stand-in for AxAUTOVUEXLib.AxAutoVueX, the AutoVue viewer control that BaseImp4EDA_AVX reads EDA schematics through.
// The renderer can't be had: a loaded file shows no pages and no ECAD entities.
using System.ComponentModel;
using System.Windows.Forms;

namespace AxAUTOVUEXLib
{
    public class AxAutoVueX : Control, ISupportInitialize
    {
        public AxHost.State OcxState { get; set; }
        public string SRC { get; set; }
        public int GetNumPages() { return 0; }
        public void PageNext() { }
        public int GetNumEcadEntities(string entityType) { return 0; }
        public int GetEcadEntityNAttr(string entityType, int entity) { return 0; }
        public string GetEcadEntityAttrName(string entityType, int entity, int attr) { return ""; }
        public string GetEcadEntityAttrValue(string entityType, int entity, int attr) { return ""; }
        public void BeginInit() { }
        public void EndInit() { }
    }
}
