Imports System.IO
Imports RmmHost

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The host stand-in on a fresh labtech database: the host's tables, one client with two
''' locations and three computers, the server's plug-in row, and no plug-in objects.
''' </summary>
Public Class HostDatabase
    Public Shared Function Fresh() As HostServices
        Dim root = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(root, "Suite.slnx"))
            root = Path.GetDirectoryName(root)
        Loop
        Dim host As New HostServices(HostServices.DefaultConnectionString().Replace("Database=labtech", "Database=mysql"))
        host.SetSQL("DROP DATABASE IF EXISTS labtech; CREATE DATABASE labtech;")
        host.ConnectionString = HostServices.DefaultConnectionString()
        host.SetSQL(File.ReadAllText(Path.Combine(root, "stubs/RmmHost/HostSchema.sql")))
        host.SetSQL("INSERT INTO clients (Name) VALUES ('Acme');
            INSERT INTO locations (LocationID, ClientID, Name) VALUES (2, 1, 'HQ'), (3, 1, 'Branch');
            INSERT INTO computers (ClientID, LocationID, Name, OS) VALUES (1, 2, 'PC1', 'Microsoft Windows 10 Pro'), (1, 2, 'PC2', 'Microsoft Windows 11 Pro'), (1, 3, 'PC3', 'Microsoft Windows 10 Pro');
            INSERT INTO plugins (GUID, Name, Version) VALUES ('63e0cb3e-3dae-45da-818a-2dd4e501d2b8', 'QuasaLin', '" & GetType(QuasaLin.PluginMain).Assembly.GetName().Version.ToString() & "');
            INSERT INTO userclasses (Name) VALUES ('Third Wall Admin');
            INSERT INTO users (Name, ClientID) VALUES ('admin', '1');")
        host.Log.Clear()
        ' As in a newly started Control Center, nothing is known yet of the licence.
        QuasaLin.Globals.MyProductType = String.Empty
        QuasaLin.Globals.MyProductSubscriptionStatus = String.Empty
        Return host
    End Function

    ''' <summary>A fresh database with the plug-in installed as the host installs it, through iPermissions.</summary>
    Public Shared Function Installed() As HostServices
        Dim host = Fresh()
        Dim permissions As New QuasaLin.iPermissions
        permissions.Initialize(host)
        Return host
    End Function

    ''' <summary>TWCallBackProc answers the host's callback endpoint, with the transfer key that the nightly job's rekey makes.</summary>
    Public Shared Sub ServeCallbacks(host As HostServices)
        Dim processor As New QuasaLin.CallbackProcessor.TWCallBackProc
        processor.Initialize(host)
        host.Plugins.Instances.Add(processor)
        QuasaLin.SvrOps.Rekey(host)
    End Sub

    ''' <summary>Installed, with a licence key whose last answer is older than the grace period: the product runs as "free".</summary>
    Public Shared Function Lapsed() As HostServices
        Dim host = Installed()
        host.SetSQL("UPDATE plugin_tw_properties SET TWLicenseKey = 'TW-KEY-1', TWLicenseUpdated = NOW() - INTERVAL 30 DAY;")
        Return host
    End Function
End Class
