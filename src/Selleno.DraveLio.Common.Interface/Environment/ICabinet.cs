using System;
using System.Collections;
using Selleno.DraveLio.DEL.Environment;

namespace Selleno.DraveLio.Common.Interface.Environment
{
    /// <summary>
    /// ICabinet 的摘要说明。
    /// </summary>
    public interface ICabinet
    {
        /// <summary>
        /// Contract for file cabinets and the storage rules that map a class and state to cabinets.
        /// </summary>
        void Create(DECabinet cab);
        void Modify(DECabinet cab);
        /// <summary>
        /// Deletion takes the operator name together with the cabinet OID.
        /// </summary>
        void Delete(string oper, Guid cabOid);

        /// <summary>
        /// Takes the rule as an untyped object, so any type mismatch is caught only at run time.
        /// </summary>
        bool AddStorageRule(object rule);
        /// <summary>
        /// Adds the rules for one class name and one status character.
        /// </summary>
        bool AddStorageRule(string className, char status, ArrayList rules);
        //获得该Class拥有的规则
        ArrayList GetStorageRuleByRule(string className, char classState);             //根据规则得到簇
        /// <summary>
        /// Same lookup as the overload above, without filtering by class state.
        /// </summary>
        ArrayList GetStorageRuleByRule(string className);                              //根据规则得到簇

        ArrayList GetAllCabinets();
        DECabinet GetByOID(Guid oid);

        /// <summary>
        /// Selects cabinets by class name and state character, unlike the overloads above that
        /// return rules.
        /// </summary>
        ArrayList GetCabinetByRule(string className, char state);

        /// <summary>
        /// Gets all the available cabinets.
        /// </summary>
        /// <returns></returns>
        ArrayList GetAllAvailableCabinets();

        /// <summary>
        /// Gets the cabinets of System.
        /// </summary>
        /// <returns></returns>
        DECabinet GetSystemCabinet();
    }
}
