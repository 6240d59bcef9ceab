Imports Inventario

''' <summary>
''' Points the program's globals at the SQL Server stand-in that .ci/run starts (port in
''' SQLSERVER_PORT, else the one config.ini names), the way Sub Main does, logged in as admin.
''' </summary>
Public Module BaseDeDatos

    Public Sub Preparar()
        Dim ini As New CIniClass
        ini.Archivo = dirini
        mi_Servidor = ini.LeeIni("DEFAULT", "server")
        Dim puerto As String = Environment.GetEnvironmentVariable("SQLSERVER_PORT")
        If Not String.IsNullOrEmpty(puerto) Then mi_Servidor = "127.0.0.1," & puerto
        usuario = ini.LeeIni("DEFAULT", "user")
        pass = ini.LeeIni("DEFAULT", "password")
        rutempresa = ini.LeeIni("DEFAULT", "rutempresa")
        bdempresa = ini.LeeIni("DEFAULT", "bdempresa")
        Miproceso = Process.GetCurrentProcess()
        culture = New Globalization.CultureInfo("es-CL")
        Threading.Thread.CurrentThread.CurrentCulture = culture
        Dim conexion As New ClsConexion
        conexion.BDD_("Inventario")
        login_id = "admin"
        abrirdoc = False ' as at the start: no screen is waiting to open a document
    End Sub

    ''' <summary>Runs paso while a timer closes any message box it shows, so a failure cannot wait for a click.</summary>
    Public Sub CerrandoCajas(paso As Action)
        Using reloj As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler reloj.Tick, Sub() Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).Where(Function(m) m.GetType.Name = "MessageBoxForm").ToList.ForEach(Sub(m) m.Close())
            reloj.Start()
            paso()
        End Using
    End Sub

End Module
