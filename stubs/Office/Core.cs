// Stands in for office.dll (Microsoft.Office.Core): the one enum the callers pass to Shapes.AddPicture.
namespace Microsoft.Office.Core
{
    public enum MsoTriState { msoTrue = -1, msoFalse = 0 }
}
