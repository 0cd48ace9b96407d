''' <summary>
''' SQL that TWInstaller runs to create the plug-in's user classes and its searches. The search
''' templates are pasted inside single quotes and passed through String.Format, so they hold no
''' single quote and no brace: &lt;1&gt; is the location's policy column, &lt;2&gt; the computer's
''' exception column.
''' </summary>
Friend NotInheritable Class DBObjectInstaller
    Public Const CreateTWAdminUserClass As String = "INSERT IGNORE INTO userclasses (Name) VALUES ('Third Wall Admin');"
    Public Const CreateTWRestrictedUserClass As String = "INSERT IGNORE INTO userclasses (Name) VALUES ('Third Wall Restricted');"
    Public Const CreateTWTwapsPwAccessUserClass As String = "INSERT IGNORE INTO userclasses (Name) VALUES ('Third Wall TWAPS Passwords');"

    Private Const SearchBase As String = "SELECT computers.ComputerID FROM computers " &
        "JOIN plugin_tw_locationvalues ON plugin_tw_locationvalues.LocationId = computers.LocationID " &
        "LEFT JOIN plugin_tw_computervalues ON plugin_tw_computervalues.ComputerId = computers.ComputerID " &
        "WHERE IFNULL(plugin_tw_locationvalues.<1>, ""0"") NOT IN (""0"", """", ""*UNDO*"") AND (IFNULL(plugin_tw_computervalues.<2>, 0) <> 1) AND computers.OS LIKE ""%Windows%"""
    Public Const StandardSearch As String = SearchBase
    Public Const StandardSearchNoServers As String = SearchBase & " AND computers.OS NOT LIKE ""%Server%"""
    Public Const StandardSearchServers As String = SearchBase & " AND computers.OS LIKE ""%Server%"""
    Public Const StandardSearchWindows10 As String = SearchBase & " AND computers.OS LIKE ""%Windows 10%"""
End Class
