// Stands in for System.Configuration.DpapiProtectedConfigurationProvider, which Mono does not implement: the same
// settings (useMachineProtection, keyEntropy) and EncryptedData/CipherData/CipherValue form, handing the work on to
// System.Security.Cryptography.ProtectedData, which Mono implements.
using System;
using System.Collections.Specialized;
using System.Configuration;
using System.Security.Cryptography;
using System.Text;
using System.Xml;

namespace DataProtection
{
    public sealed class DataProtectionConfigurationProvider : ProtectedConfigurationProvider
    {
        private DataProtectionScope _scope = DataProtectionScope.LocalMachine;
        private byte[] _entropy;

        public override void Initialize(string name, NameValueCollection config)
        {
            base.Initialize(name, config);
            if (string.Equals(config["useMachineProtection"], "false", StringComparison.OrdinalIgnoreCase))
                _scope = DataProtectionScope.CurrentUser;
            if (!string.IsNullOrEmpty(config["keyEntropy"])) _entropy = Encoding.Unicode.GetBytes(config["keyEntropy"]);
        }

        public override XmlNode Encrypt(XmlNode node)
        {
            byte[] cipher = ProtectedData.Protect(Encoding.UTF8.GetBytes(node.OuterXml), _entropy, _scope);
            var doc = new XmlDocument();
            doc.LoadXml("<EncryptedData><CipherData><CipherValue>" + Convert.ToBase64String(cipher) + "</CipherValue></CipherData></EncryptedData>");
            return doc.DocumentElement;
        }

        public override XmlNode Decrypt(XmlNode encryptedNode)
        {
            // The CipherValue is taken from anywhere at or below the given node, with no check of
            // the node's name, unlike the .NET Framework provider, which rejects a node that is
            // not an EncryptedData element.
            XmlNode value = encryptedNode.SelectSingleNode("descendant-or-self::CipherValue");
            byte[] clear = ProtectedData.Unprotect(Convert.FromBase64String(value.InnerText), _entropy, _scope);
            var doc = new XmlDocument { PreserveWhitespace = true };
            doc.LoadXml(Encoding.UTF8.GetString(clear));
            return doc.DocumentElement;
        }
    }
}
