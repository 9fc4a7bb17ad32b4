/*
 * Fixed GUID strings that identify root menu entries, one constant per menu item, in a class that
 * asserts member-access reflection permission.
 */
using System.Security.Permissions;

namespace Ox.InternalConstants.PlugIn
{
    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    internal static class IdentifierRootMenu
    {
        /// <summary>
        /// Values mix lower-case and upper-case hex; comparing them as strings needs a
        /// case-insensitive comparison, while Guid parsing treats both forms the same.
        /// </summary>
        public const string AccountingToolStripMenuItem = "4c23171d-6e60-459a-b91a-23fe5926f76f";
        public const string AppDomainToolStripMenuItem = "667503BB-C6BE-4B45-8967-116CDDAB101D";
        /// <summary>
        /// These three names differ only by their numeric suffix, and each still carries its own
        /// value.
        /// </summary>
        public const string Sage100GestionCommercialeToolStripMenuItem_7_1 = "DED9511A-DFA4-4361-9702-F389F7FCFCF4";
        public const string Sage100GestionCommercialeToolStripMenuItem_7_7 = "28272174-4CD1-4480-93B7-7600CD180CDB";
        public const string Sage100GestionCommercialeToolStripMenuItem_8_0 = "49B31A9D-9419-46DA-A348-7DA75D391FF0";
        public const string PIElectroniqueToolStripMenuItem = "8A612C0E-E302-43F5-882A-DC52DB3ABE45";
        public const string SageUK2013ToolStripMenuItem = "28AF05AF-C2A7-4A2D-9A7D-C01E1A0BF542";
        public const string SageUK2014ToolStripMenuItem = "F382662F-7187-4DAC-8CFC-2647A62929A8";
        public const string SageUK2015ToolStripMenuItem = "F578F6BE-0D8D-48E4-8010-97AC368B34BC";
        public const string SageUK2016ToolStripMenuItem = "C4606E65-1C86-4D0F-811C-87C07AA8C48B";
        public const string SageUK200ToolStripMenuItem = "A6C3B9CB-9BCE-45A3-AFBB-041BDF2AFB35";
        public const string EBPToolStripMenuItem = "CE6EDCA5-4821-4205-A103-6C24A1338137";
        public const string TechnicalToolStripMenuItem = "250B8C33-08F2-4B38-8C94-23979119DA31";
        public const string CielGestionCommercialeToolStripMenuItem = "A2C5EE2A-066D-4988-B6F8-E1871D8EBC0A";
        public const string SageMurano = "9578285E-7C6B-4A5D-B46A-86180D90F10B";
        public const string SageBE = "8BC2D7D2-F6BB-4B94-B8F3-87304A7E5C5E";
        /// <summary>
        /// All values are distinct GUIDs; a new entry needs a fresh one so that identifiers stay
        /// unambiguous.
        /// </summary>
        public const string OpenScriptToolStripMenuItem = "ec616490-5d0a-11e5-a837-0800200c9a66";
        public const string SageMuranoOnlineToolStripMenuItem = "01B49A53-1414-4614-A857-C113046AC1C7";
    }
}
