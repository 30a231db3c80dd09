/*
 * Declares PPM card handling: reading a card page and its stamp, updating postils, saving a card
 * with its sub-card iterations, and check-in or release that return the resulting business item.
 * Several calls take lists of master IDs, master OIDs and iterations together.
 */
using System;
using System.Collections;

using Selleno.DraveLio.DEL.PPM;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.PPM
{
    public interface ICard
    {
        DECardPage GetCardPage(Guid cardIterOid);

        ulong GetCardPageStamp(Guid cardIterOid);

        void UpdateCardPostils(Guid cardIterOid, byte[] postils, Guid uOid);

        void Update4ItemsEditUsage(ArrayList masterIds, ArrayList masterOids, ArrayList iterations, Guid userOid, bool hasHead);

        void SaveCard(ArrayList masterIds, ArrayList masterOids, ArrayList iterations, DECardPage page, ArrayList subCardIters, Guid userOid);

        DEBusinessItem CreateAndCheckInCard(ArrayList masterIds, ArrayList masterOids, ArrayList iterations, Guid userOid, string desc);

        /// <summary>
        /// Writes attribute values without regard to item state.
        /// </summary>
        void UpdateAttrValuesIgnoreState(ArrayList iters, Guid uOid);

        DEBusinessItem CheckInCardEx(Guid cardMasterOid, Guid userOid, string desc, Hashtable relationChain);

        DEBusinessItem ReleaseCardEx(Guid cardMasterOid, Guid userOid, string desc, Hashtable relationChain);

        void UpdateReleaseDesc(Guid revOid, string releaseDesc, Guid userOid);
    }
}
