/*
 * Keeps VPN connection records in an XML settings file and forwards connect and disconnect
 * requests to a Cellular instance. GetVPNConnections streams the file at ConfigPath, hands each
 * VPNConnection element to ReadVPNSettings, and caches the resulting records in arrVPN.
 * GetVPNConnectionCount refreshes that cache and GetVPNConnectionData reads from it by position,
 * so a count call must come before data calls. ModifyVPNData, DeleteVPNData and CreateVPNData each
 * load the whole file into an XmlDocument, change it and save it back, and they leave the cache
 * alone. Passwords are decrypted when read and encrypted when written through the same CCrypt
 * instance.
 */
using System;
using System.Collections;

using System.Xml;

namespace RPSCellular
{
    // ****************************************************************************
    //
    // Defines VPN settings parameters
    //
    // ****************************************************************************
    public class VPNService
    {
        #region "Tag names"
        /// <summary>
        /// Element names of the layout RPSSettings &gt; VPNSettings &gt; VPNConnection, where each
        /// connection holds VPNID, ConnectionName, VPNName, UserName and Password children.
        /// </summary>
        public const string Root = "RPSSettings";
        public const string VPNRootNode = "VPNSettings";
        public const string VPNNode = "VPNConnection";
        public const string VPNIDNode = "VPNID";
        public const string VPNConnectionNameNode = "ConnectionName";
        public const string VPNNameNode = "VPNName";
        public const string VPNUserNameNode = "UserName";
        public const string VPNPasswordNode = "Password";
        /// <summary>
        /// XPath matching VPNSettings at any depth; SelectSingleNode takes the first one in
        /// document order.
        /// </summary>
        public const string VPNRootNodePath = "//VPNSettings";
        #endregion

        #region "Private Variables"
        private Cellular m_ws;
        /// <summary>
        /// Cache of CVPNData records, replaced as a whole on every GetVPNConnections call and read
        /// by position in GetVPNConnectionData.
        /// </summary>
        private ArrayList arrVPN;        
        /// <summary>
        /// Used by the read path (DecryptString) and both write paths (EncryptString), so stored
        /// passwords go through the same helper in both directions.
        /// </summary>
        private BRATEZA.Encryption.CCrypt m_oEncryption;
        #endregion

        #region "Public Properties"
        /// <summary>
        /// Path of the XML file used by every read and write; it starts empty and must be set
        /// before any of them.
        /// </summary>
        public string ConfigPath
        {
            get { return m_sConfigPath; }
            set { m_sConfigPath = value; }
        }
        private string m_sConfigPath = string.Empty;

        #endregion
        public VPNService()
        {
            m_ws = new Cellular();
            m_oEncryption = new BRATEZA.Encryption.CCrypt();
            arrVPN = new ArrayList();
        }

        /// <summary>
        /// Re-reads the file on every call, so both the count and the cache used by
        /// GetVPNConnectionData match the file at that moment.
        /// </summary>
        public int GetVPNConnectionCount()
        {
            GetVPNConnections();
            return arrVPN.Count;
        }

        /// <summary>
        /// Copies the fields of the cached record at index into the ref arguments. With an empty
        /// cache, or an index at or above Count, the arguments keep the values the caller passed
        /// in; for example, with three cached records, index 3 changes nothing.
        /// </summary>
        public void GetVPNConnectionData(int index, ref string vpnid, ref string vpnConn,
                                         ref string vpnName, ref string uName, ref string vpnPassword)
        {
            if (arrVPN != null && arrVPN.Count > 0 && index <= (arrVPN.Count - 1))
            {
                BRATEZA.DataStorage.CVPNData o = (BRATEZA.DataStorage.CVPNData)arrVPN[index];
                vpnid = o.VPNID;
                vpnConn = o.VPNConnectionName;
                vpnName = o.VPNServerName;
                uName = o.VPNUserName;
                vpnPassword = o.VPNPassword;
            }
        }

        public ArrayList GetVPNConnections()
        {
            // A fresh list is built on each call, so records from an earlier read do not remain
            // after the file changes.
            arrVPN = new ArrayList();
            XmlTextReader xmlReader = new XmlTextReader(m_sConfigPath);
            // With no resolver, the reader fetches no external entities or DTDs that the file
            // might reference.
            xmlReader.XmlResolver = null;
            
            // Any exception while reading ends the loop silently, and the method returns the
            // records parsed up to that point; for example, it returns an empty list when the
            // first Read fails.
            try
            {
                while (xmlReader.Read())
                {
                    if (xmlReader.IsStartElement() && xmlReader.NodeType == XmlNodeType.Element)
                    {
                        switch (xmlReader.Name)
                        {
                            case Root:  //root node
                                xmlReader.MoveToElement();
                                break;
                            case VPNRootNode:  //root node
                                xmlReader.MoveToElement();
                                break;
                            // ReadOuterXml returns the whole connection element and leaves the
                            // reader on the node after it. The inner loop handles a VPNConnection
                            // that follows directly, because the outer Read would otherwise step
                            // past it.
                            case VPNNode:
                                while (xmlReader.NodeType == XmlNodeType.Element && xmlReader.Name == VPNNode)
                                    ReadVPNSettings(xmlReader.ReadOuterXml());
                                break;
                        }//endswitch
                    }//endif
                }//endwhile	
            }
            catch (Exception)
            {
                
            }
            finally
            {
                xmlReader.Close();
                xmlReader = null;
            }
            return arrVPN;
        }

        /// <summary>
        /// Parses one VPNConnection fragment with its own reader. A missing child leaves its field
        /// empty, and a repeated child overwrites the earlier value.
        /// </summary>
        private void ReadVPNSettings(string strXML)
        {
            string vpnid = string.Empty;
            string vpnconn = string.Empty;
            string vpnname = string.Empty;
            string uname = string.Empty;
            string password = string.Empty;

            using (XmlTextReader xmlReader = new XmlTextReader(new System.IO.StringReader(strXML)))
            {
                while (xmlReader.Read())
                {
                    if (xmlReader.IsStartElement() && xmlReader.NodeType == XmlNodeType.Element)
                    {
                        switch (xmlReader.Name)
                        {
                            case VPNIDNode:
                                vpnid = xmlReader.ReadString();
                                break;
                            case VPNConnectionNameNode:
                                vpnconn = xmlReader.ReadString();
                                break;
                            case VPNNameNode:
                                vpnname = xmlReader.ReadString();
                                break;
                            case VPNUserNameNode:
                                uname = xmlReader.ReadString();
                                break;
                            case VPNPasswordNode:
                                // The stored password is encrypted; it is decrypted here so that
                                // the cache holds plain text.
                                password = m_oEncryption.DecryptString(xmlReader.ReadString());
                                break;
                        }
                    }
                }//endwhile
            }

            BRATEZA.DataStorage.CVPNData vpnData;      
            // A fragment without VPNID text is dropped, so every cached record has a non-empty ID.
            if (vpnid != string.Empty)
            {
                vpnData = BRATEZA.DataStorage.CVPNData.Create();
                vpnData.VPNID = vpnid;
                vpnData.VPNConnectionName = vpnconn;
                vpnData.VPNServerName = vpnname;
                vpnData.VPNUserName = uname;
                vpnData.VPNPassword = password;
                vpnData.Dirty = false;
                arrVPN.Add(vpnData); 
            }
        }

        /// <summary>
        /// Finds the first VPNConnection whose trimmed VPNID equals the trimmed vpnData.VPNID (" 7
        /// " matches "7") and overwrites its other four fields; VPNID itself is the key and is not
        /// rewritten. The file must contain a VPNSettings element, and the matched connection must
        /// have all four children, or the call throws; exceptions reach the caller.
        /// </summary>
        public void ModifyVPNData(BRATEZA.DataStorage.CVPNData vpnData)
        {
            XmlDocument doc = new XmlDocument();
            doc.XmlResolver = null;
            try
            {
                doc.Load(m_sConfigPath);
                XmlNode root = doc.SelectSingleNode(VPNRootNodePath);
                if (root.HasChildNodes)
                {
                    XmlNodeList list = root.SelectNodes(VPNNode);
                    if (list != null && list.Count > 0)
                    {
                        foreach (XmlNode node in list)
                        {
                            if (node.SelectSingleNode(VPNIDNode).InnerText.Trim() == vpnData.VPNID.Trim())
                            {
                                node.SelectSingleNode(VPNConnectionNameNode).InnerText = vpnData.VPNConnectionName;
                                node.SelectSingleNode(VPNNameNode).InnerText = vpnData.VPNServerName;
                                node.SelectSingleNode(VPNUserNameNode).InnerText = vpnData.VPNUserName;
                                node.SelectSingleNode(VPNPasswordNode).InnerText = m_oEncryption.EncryptString(vpnData.VPNPassword);
                                break;
                            }
                        }//end-foreach
                    }
                    // The file is saved whenever VPNSettings has children, even when no ID matched
                    // and no record changed.
                    doc.Save(m_sConfigPath);
                }//endif  
            }
            catch
            {
                throw;
            }
            finally
            {
                doc = null;
            }
        }

        /// <summary>
        /// Removes the first VPNConnection whose trimmed VPNID equals the trimmed vpnID and returns
        /// true, or returns false when nothing matches. Exceptions are not rethrown; the caller
        /// gets the status reached before the failure.
        /// </summary>
        public bool DeleteVPNData(string vpnID)
        {
            bool status = false;
            XmlDocument doc = new XmlDocument();
            doc.XmlResolver = null;
            try
            {
                doc.Load(m_sConfigPath);
                XmlNode root = doc.SelectSingleNode(VPNRootNodePath);
                if (root.HasChildNodes)
                {
                    XmlNodeList list = root.SelectNodes(VPNNode);
                    if (list != null && list.Count > 0)
                    {
                        foreach (XmlNode node in list)
                        {
                            if (node.SelectSingleNode(VPNIDNode).InnerText.Trim() == vpnID.Trim())
                            {
                                // The loop breaks right after RemoveChild, so enumeration does not
                                // continue over the list after one of its nodes is removed.
                                root.RemoveChild(node);
                                status = true;
                                break;
                            }
                        }//end-foreach
                    }
                    doc.Save(m_sConfigPath);
                }//endif  
            }
            catch
            {
                return status;
            }
            finally
            {
                doc = null;
            }
            return status;
        }

        /// <summary>
        /// Appends a new VPNConnection with five children to the first VPNSettings element and
        /// saves the file. An existing VPNID is not checked for, so two records can share one, and
        /// ModifyVPNData and DeleteVPNData then act only on the first of them.
        /// </summary>
        public void CreateVPNData(BRATEZA.DataStorage.CVPNData vpnData)
        {
            XmlDocument doc = new XmlDocument();
            doc.XmlResolver = null;
            try
            {
                doc.Load(m_sConfigPath);
                XmlNode root = doc.SelectSingleNode(VPNRootNodePath);
                //create a Node
                XmlElement vpn = doc.CreateElement(VPNNode);
                //create child for VPNID
                XmlElement vpnid = doc.CreateElement(VPNIDNode);
                vpnid.InnerText = vpnData.VPNID;
                vpn.AppendChild(vpnid);
                //create child for Connection name
                XmlElement connection = doc.CreateElement(VPNConnectionNameNode);
                connection.InnerText = vpnData.VPNConnectionName;
                vpn.AppendChild(connection);
                //create child for Server name
                XmlElement server = doc.CreateElement(VPNNameNode);
                server.InnerText = vpnData.VPNServerName;
                vpn.AppendChild(server);
                //create child for user
                XmlElement user = doc.CreateElement(VPNUserNameNode);
                user.InnerText = vpnData.VPNUserName;
                vpn.AppendChild(user);
                //create child for password 
                XmlElement pwd = doc.CreateElement(VPNPasswordNode);
                // Only the password is encrypted; the other fields are stored as plain text.
                pwd.InnerText = m_oEncryption.EncryptString(vpnData.VPNPassword);
                vpn.AppendChild(pwd);

                root.AppendChild(vpn);
                doc.Save(m_sConfigPath);
            }
            catch
            {
                throw;
            }
            finally
            {
                doc = null;
            }            
        }

        /// <summary>
        /// Passes the request straight to the Cellular instance created in the constructor and
        /// returns its status unchanged.
        /// </summary>
        public Cellular.VPNConnectStatus ConnectToVPN(string VPN, string user, string password)
        {
            return m_ws.ConnectToVPN(VPN, user, password);
        }

        /// <summary>
        /// Forwards to the same Cellular instance; any exception it raises reaches the caller.
        /// </summary>
        public void DisconnectFromVPN(string VPN)
        {
            try
            {
                m_ws.DisconnectFromVPN(VPN);                
            }
            catch
            {
                throw;
            }            
        }

    }    
}
