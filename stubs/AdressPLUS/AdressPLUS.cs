// Stand-in for the AdressPLUS 11 COM type libraries (namespaces Interop.AdressPLUS, APModuleManagerModuleLib,
// Cobra.APUtil, APDatabaseManagerModuleLib, APDatabaseLib, APSecurityManagerModuleLib): only the types and members
// AltaLin names. There is no AdressPLUS here (GetObject never finds a running one under Mono), so these only hold
// values: the security manager keeps its login, the database engine the file it was given to open; without the
// running application there is no database manager module.
using System;
using System.Runtime.CompilerServices;

namespace Interop.AdressPLUS
{
    public interface Application
    {
        object APModuleManager { get; }
    }
}

namespace APModuleManagerModuleLib
{
    public interface IAPModuleManager
    {
        IAPServerInfo ServerInfo { get; }
    }

    public interface IAPServerInfo
    {
        string SQLServerName { get; }
        bool vbUseNTSecurity { get; }
        string LoginName { get; }
    }
}

namespace APSecurityManagerModuleLib
{
    public interface IAPSecurityManager
    {
        void Login(string LoginString);
        void Logout();
    }

    public class APSecurityManagerClass : IAPSecurityManager
    {
        public string LoginString { get; private set; }
        public void Login(string LoginString) { this.LoginString = LoginString; }
        public void Logout() { LoginString = null; }
    }
}

namespace Cobra.APUtil
{
    public static class APModules
    {
        public enum ModTYPE { MT_SECURITY_MANAGER, MT_DATABASE_MANAGER }

        /// <summary>The security manager; the database manager lives in the running application, so: Nothing.</summary>
        public static object GetModule(object ModuleManager, ModTYPE Type) =>
            Type == ModTYPE.MT_SECURITY_MANAGER ? new APSecurityManagerModuleLib.APSecurityManagerClass() : null;

        public static class ModuleManager
        {
            public static void ShutDown() { }
        }
    }
}

namespace APDatabaseManagerModuleLib
{
    using APDatabaseLib;

    public interface APDatabaseManager
    {
        IAPDatabaseEngine GetDatabaseEngine();
        int GetTableIndex(string TableName);
        IAPRecordset GetRecordSet(int TableIndex);
        [IndexerName("Scope")] APRecordScope this[int TableIndex] { get; set; }
        void UpdateViewTable(int TableIndex, int Mode);
    }
}

namespace APDatabaseLib
{
    public enum APDatabaseType { APDatabaseTypeUnknown, APDatabaseTypeAccess, APDatabaseTypeSQLServer, APDatabaseTypeOracle }

    public enum APTable
    {
        APTableSymbol, APTableAddress, APTableContact, APTableKeyword, APTableKeywordList, APTableAgings, APTableDocuments,
        APTableProjects, APTableSymbolList, APTableLinkList, APTableLinks, APTableAgings1, APTableAgings2, APTableAgings3,
        APTableAgings4, APTableAgings5, APTableAgings6, APTableAgings7, APTableAgings8, APTableAgings9, APTableAgings10,
        APTableAgings11, APTableAgings12, APTableAgings13, APTableAgings14, APTableAgings15
    }

    public enum APQueryMode { APQueryModeNew }
    public enum APRecordScope { APRecordScopeQuery }

    public interface IAPDatabaseEngine
    {
        IAPDatabaseFile DatabaseFile { get; }
        IAPConnection ActiveConnection { get; }
        APTableDefs TableDefinitions { get; }
        void OpenFromFile(string FileName, bool Flag, string Password);
        IAPRecordset CreateRecordset(APTable Table);
    }

    public interface IAPDatabaseFile { string FileName { get; } }
    public interface IAPConnection { APDatabaseType DatabaseType { get; } }

    public interface APTableDefs
    {
        int Count { get; }
        APTableDef GetTableDefByIndex(int Index);
    }

    public interface APTableDef
    {
        string LogicalName { get; }
        string UserLevelName { get; }
    }

    public interface IAPRecordset
    {
        bool IsBOF { get; }
        IAPFields FieldsCollection { get; }
        IAPQuery QueryObject { get; }
        void Open(bool Flag1, bool Flag2);
        void MoveFirst();
    }

    public interface IAPFields { IAPField GetFieldByName(string Name); }
    public interface IAPField { }
    public interface IAPQuery { void Query(string QueryString, APQueryMode Mode); }

    /// <summary>Keeps the database file it is asked to open; reading tables needs AdressPLUS itself.</summary>
    public class APDatabaseEngineClass : IAPDatabaseEngine, IAPDatabaseFile, IAPConnection
    {
        public string FileName { get; private set; }
        public string Password { get; private set; }
        public APDatabaseType DatabaseType => FileName == null ? APDatabaseType.APDatabaseTypeUnknown : APDatabaseType.APDatabaseTypeAccess;
        public IAPDatabaseFile DatabaseFile => this;
        public IAPConnection ActiveConnection => this;
        public APTableDefs TableDefinitions => throw new NotSupportedException("Reading AdressPLUS tables needs AdressPLUS.");
        public void OpenFromFile(string FileName, bool Flag, string Password) { this.FileName = FileName; this.Password = Password; }
        public IAPRecordset CreateRecordset(APTable Table) => throw new NotSupportedException("Reading AdressPLUS tables needs AdressPLUS.");
    }
}
