/*
 * Holds display options for browsing a relation structure, where the structure type decides which
 * relations are shown and whether folders are hidden. Setting RSType to PSM adds the PSStart
 * relation to ShownRelations and asks to hide the folder. The other types clear the list and turn
 * both folder-hiding flags off. HideFolderIfShowOneRel only holds true while exactly one relation
 * is shown, so ShownRelations must be filled before that flag is set.
 */
using System.Collections;
using Selleno.DraveLio.Common;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.PLL.Product2
{
    public class RelationViewRestrict
    {
        public RelationStructType RSType
        {
            get
            {
                return rsType;
            }
            set
            {
                rsType = value;
                switch (rsType)
                {
                    case RelationStructType.PSM:
                        // The list is not cleared first, so the flag set next only sticks if the
                        // list then holds exactly one relation.
                        if (PSStart.PSRelation != null)
                            ShownRelations.Add(PSStart.PSRelation);
                        HideFolderIfShowOneRel = true;
                        break;
                    case RelationStructType.PPM:
                    case RelationStructType.DSM:
                    case RelationStructType.General:
                        ShownRelations.Clear();
                        HideFolderIfShowOneRel = false;
                        HideNoSubFolder = false;
                        break;
                }
            }
        }

        /// <summary>
        /// 仅用于界面显示，设置两个强制，一避免浏览关系结构时，无须要的目录，二配置关系时自动勾选上唯一关系
        /// </summary>
        public bool HideFolderIfShowOneRel
        {
            get
            {
                if (ShownRelations.Count == 1)
                    return hideFolderIfShowOneRel;//应用于目录隐藏和打勾--> true
                else
                {
                    // Resetting the stored value means that if the count later returns to one, the
                    // getter reports false until the flag is set again.
                    hideFolderIfShowOneRel = false;
                    return false;
                }
            }
            set
            {                
                if (ShownRelations.Count == 1)
                    hideFolderIfShowOneRel = value;
                else
                    hideFolderIfShowOneRel = false;                
            }
        }

        public ArrayList ShownRelations = new ArrayList();

        public bool ShowCheckBoxes = false;

        public bool InitAllOffspring = false;

        public bool HideDiffrent = true;

        public bool HideNoSubFolder = true;

        private bool hideFolderIfShowOneRel = true;

        /// <summary>
        /// The PSM default is assigned directly, so the setter's list and flag changes do not run
        /// until RSType is set.
        /// </summary>
        private RelationStructType rsType = RelationStructType.PSM;
    }
}
