Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The program's settings: the connection string of the database, read from the program's
    ''' config and replaced at start-up by the one in librocassanet.ini (ConnectionHelper).
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),
         Global.System.Configuration.DefaultSettingValueAttribute("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=DB\LibrocassaNET.mdb;Persist Security Info=True")>
        Public ReadOnly Property LibrocassaNETConnectionString() As String
            Get
                Return CType(Me("LibrocassaNETConnectionString"), String)
            End Get
        End Property
    End Class
End Namespace
