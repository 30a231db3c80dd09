using System;
using System.Collections;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Product
{
    /// <summary>
    /// Defines the interface of automatically build link.
    /// </summary>
    public interface IAutoLink
    {
        #region Stupid methods

        /// <summary>
        /// Creates the auto link rule.
        /// </summary>
        /// <param name="userOid">The user oid.</param>
        /// <param name="rule">The rule of auto build relationship.</param>
        /// <returns></returns>
        DEAutoLinkRule CreateAutoLinkRule(Guid userOid, DEAutoLinkRule rule);

        /// <summary>
        /// Modifies the auto link rule.
        /// </summary>
        /// <param name="userOid">The user oid.</param>
        /// <param name="rule">The rule of auto build relationship.</param>
        /// <returns></returns>
        DEAutoLinkRule ModifyAutoLinkRule(Guid userOid, DEAutoLinkRule rule);

        /// <summary>
        /// Deletes the auto link rule.
        /// </summary>
        /// <param name="userOid">The user oid.</param>
        /// <param name="ruleOid">The rule oid.</param>
        void DeleteAutoLinkRule(Guid userOid, Guid ruleOid);

        /// <summary>
        /// Gets the auto link rules by relationship name.
        /// </summary>
        /// <param name="userOid">The user oid.</param>
        /// <param name="relaName">Name of the relationship.</param>
        /// <returns></returns>
        ArrayList GetAutoLinkRulesByRelaName(Guid userOid, string relaName);
        #endregion

        /// <summary>
        /// Gets the available auto link rules by relationship name.
        /// </summary>
        /// <param name="userOid">The user oid.</param>
        /// <param name="relaName">Name of the relationship.</param>
        /// <returns></returns>
        ArrayList GetAvailableAutoLinkRules(Guid userOid, string relaName);

        /// <summary>
        /// Gets the AutoLink rules by OIDs.
        /// </summary>
        /// <param name="userOid">The user oid.</param>
        /// <param name="ruleOids">The rule oids.</param>
        /// <returns></returns>
        ArrayList GetAutoLinkRulesByOids(Guid userOid, Guid[] ruleOids);

        /// <summary>
        /// Gets the auto-link rule using the rule oid.
        /// </summary>
        /// <param name="userOid">The user oid.</param>
        /// <param name="ruleOid">The rule oid.</param>
        /// <returns></returns>
        DEAutoLinkRule GetAutoLinkRuleByOid(Guid userOid, Guid ruleOid);

        /// <summary>
        /// Builds the link.
        /// </summary>
        /// <param name="masterOid">The master oid.</param>
        /// <param name="ruleOid">The rule oid.</param>
        /// <param name="direction">The link direction.</param>
        /// <param name="deleteRelOids">The delete rel oids.</param>
        /// <param name="linkMasterOids">The link master oids.</param>
        /// <param name="userOid">The user oid.</param>
        /// <param name="viewOid">The view oid.</param>
        /// <param name="result">The result.</param>
        void BuildAutoLink(Guid masterOid, Guid ruleOid, AutoLinkExecuteDirection direction,
            Guid[] deleteRelOids, Guid[] linkMasterOids,
            Guid userOid, Guid viewOid, out Hashtable result);


        /// <summary>
        /// Gets the build link items.
        /// </summary>
        /// <param name="masterOid">The master oid.</param>
        /// <param name="ruleOid">The rule oid.</param>
        /// <param name="direction">The direction.</param>
        /// <param name="userOid">The user oid.</param>
        /// <param name="viewOid">The view oid.</param>
        /// <returns></returns>
        DEBusinessItem[] GetBuildLinkItems(Guid masterOid, Guid ruleOid, AutoLinkExecuteDirection direction, Guid userOid, Guid viewOid);
    }
}
