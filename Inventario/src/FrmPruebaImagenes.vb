' Builds and shows a Crystal Reports listing of articles with images, and holds two data helpers
' that read files and table rows into memory. On load, oConexion.BDD_ is called before StrCon is
' read, and StrCon is used to build unArticulo. A button click runs Imprimir, which loads the .rpt
' file, fills in every parameter, logs each report table on, and hands the report to a
' FrmCrystalReport window. LoadImage copies a file's bytes into a DataRow field. carga_articulos
' fills the shared ds with at most 200 InvArticulos rows.
Imports System.IO
Imports System.Data.SqlClient
Imports Inventario.MdlVariables
Public Class FrmPruebaImagenes

    ''' <summary>
    ''' Created in the Load handler from StrCon, so it is Nothing until the form has loaded.
    ''' </summary>
    Dim unArticulo As Articulos
    Private oConexion As New ClsConexion
    
    ''' <summary>
    ''' Form-level and never cleared, so each Fill into it adds rows to the same default table.
    ''' </summary>
    Dim ds As New DataSet


#Region "Imprimir"
    Private Sub Imprimir2()


    End Sub


    ''' <summary>
    ''' Reads the whole file into a byte array sized to the file and assigns it to the named column
    ''' of the given row; any exception is reported in a message box and the row is left unchanged.
    ''' </summary>
    Private Sub LoadImage(ByVal objDataRow As DataRow, ByVal strImageField As [String], ByVal FilePath As [String])
        Try

            ' Open file and store it in a byte array
            Dim ImageData As Byte()
            Using fs As New FileStream(FilePath, FileMode.Open, FileAccess.Read)
            ' VB array bounds are upper indexes, so a 1,024-byte file gives New Byte(1023), which
            ' is 1,024 elements indexed 0 to 1023.
            ImageData = New Byte(fs.Length - 1) {}
            fs.Read(ImageData, 0, Convert.ToInt32(fs.Length))
            End Using

            ' Save array to database
            objDataRow(strImageField) = ImageData

        Catch ex As Exception
            ' Display generated exceptions
            MsgBox("<font color=red>" + ex.Message + "</font>")
        End Try
    End Sub



    Private Sub Imprimir()
        ' One ConnectionInfo object is built here and applied to every table in the loop below;
        ' server, user and password come from variables not declared in this class.
        Dim connectionInfo As New CrystalDecisions.Shared.ConnectionInfo()
        connectionInfo.ServerName = mi_Servidor
        connectionInfo.DatabaseName = "INVENTARIO"
        connectionInfo.UserID = usuario
        connectionInfo.Password = pass
        Dim oTables As CrystalDecisions.CrystalReports.Engine.Tables
        Dim oTable As CrystalDecisions.CrystalReports.Engine.Table
        Dim oTableLogonInfo As CrystalDecisions.Shared.TableLogOnInfo


        Dim rp As New Articulos_mas_imagenes
        Dim objReporte As New FrmCrystalReport
        Dim Directorioaplicacion = My.Application.Info.DirectoryPath

        ' The report file is resolved against the executable's folder, so it must sit in an
        ' informes subfolder there.
        rp.Load(Directorioaplicacion & "\informes\Articulos_mas_imagenes.rpt")
        Dim parametro As CrystalDecisions.CrystalReports.Engine.ParameterFieldDefinition

        Dim ActualValoresParametros As CrystalDecisions.Shared.ParameterValues
        Dim nuevovalorparametro As New CrystalDecisions.Shared.ParameterDiscreteValue

        ' Each parameter follows the same three steps: read its CurrentValues, add a discrete
        ' value, then ApplyCurrentValues so the report uses it. The eight code parameters come in
        ' pairs ending in i and f, and every one of them is given "*".
        parametro = rp.DataDefinition.ParameterFields("@codfami")
        ActualValoresParametros = parametro.CurrentValues
        nuevovalorparametro.Value = "*"
        ActualValoresParametros.Add(nuevovalorparametro)
        parametro.ApplyCurrentValues(ActualValoresParametros)

        parametro = rp.DataDefinition.ParameterFields("@codfamf")
        ActualValoresParametros = parametro.CurrentValues
        ' A fresh ParameterDiscreteValue is made for each parameter rather than reusing the object
        ' already added to the previous parameter's collection.
        nuevovalorparametro = New CrystalDecisions.Shared.ParameterDiscreteValue
        nuevovalorparametro.Value = "*"
        ActualValoresParametros.Add(nuevovalorparametro)
        parametro.ApplyCurrentValues(ActualValoresParametros)

        parametro = rp.DataDefinition.ParameterFields("@codsubi")
        ActualValoresParametros = parametro.CurrentValues
        nuevovalorparametro = New CrystalDecisions.Shared.ParameterDiscreteValue
        nuevovalorparametro.Value = "*"
        ActualValoresParametros.Add(nuevovalorparametro)
        parametro.ApplyCurrentValues(ActualValoresParametros)

        parametro = rp.DataDefinition.ParameterFields("@codsubf")
        ActualValoresParametros = parametro.CurrentValues
        nuevovalorparametro = New CrystalDecisions.Shared.ParameterDiscreteValue
        nuevovalorparametro.Value = "*"
        ActualValoresParametros.Add(nuevovalorparametro)
        parametro.ApplyCurrentValues(ActualValoresParametros)

        parametro = rp.DataDefinition.ParameterFields("@codarti")
        ActualValoresParametros = parametro.CurrentValues
        nuevovalorparametro = New CrystalDecisions.Shared.ParameterDiscreteValue
        nuevovalorparametro.Value = "*"
        ActualValoresParametros.Add(nuevovalorparametro)
        parametro.ApplyCurrentValues(ActualValoresParametros)

        parametro = rp.DataDefinition.ParameterFields("@codartf")
        ActualValoresParametros = parametro.CurrentValues
        nuevovalorparametro = New CrystalDecisions.Shared.ParameterDiscreteValue
        nuevovalorparametro.Value = "*"
        ActualValoresParametros.Add(nuevovalorparametro)
        parametro.ApplyCurrentValues(ActualValoresParametros)

        parametro = rp.DataDefinition.ParameterFields("@codbusi")
        ActualValoresParametros = parametro.CurrentValues
        nuevovalorparametro = New CrystalDecisions.Shared.ParameterDiscreteValue
        nuevovalorparametro.Value = "*"
        ActualValoresParametros.Add(nuevovalorparametro)
        parametro.ApplyCurrentValues(ActualValoresParametros)

        parametro = rp.DataDefinition.ParameterFields("@codbusf")
        ActualValoresParametros = parametro.CurrentValues
        nuevovalorparametro = New CrystalDecisions.Shared.ParameterDiscreteValue
        nuevovalorparametro.Value = "*"
        ActualValoresParametros.Add(nuevovalorparametro)
        parametro.ApplyCurrentValues(ActualValoresParametros)


        parametro = rp.DataDefinition.ParameterFields("Path_Imagenes")
        ActualValoresParametros = parametro.CurrentValues
        nuevovalorparametro = New CrystalDecisions.Shared.ParameterDiscreteValue
        ' The image folder comes from the text box, with surrounding spaces removed.
        nuevovalorparametro.Value = TxtPath.Text.Trim
        ActualValoresParametros.Add(nuevovalorparametro)
        parametro.ApplyCurrentValues(ActualValoresParametros)

        oTables = rp.Database.Tables
        For Each oTable In oTables
            ' Only the table named sp_Registro_Sel;1 logs on to ALREMEX. The same connectionInfo
            ' is reused for every table, so the Else branch must set INVENTARIO back after that
            ' table has been handled.
            If oTable.Name = "sp_Registro_Sel;1" Then
                connectionInfo.DatabaseName = "ALREMEX"
            Else : connectionInfo.DatabaseName = "INVENTARIO"
            End If

            ' Logon info is applied table by table; a table that is skipped keeps whatever
            ' connection is stored in the .rpt file.
            oTableLogonInfo = oTable.LogOnInfo
            oTableLogonInfo.ConnectionInfo = connectionInfo
            oTable.ApplyLogOnInfo(oTableLogonInfo)
        Next

        ' The report source is set before Show, so the viewer opens with the report fully
        ' configured.
        objReporte.crvInforme.ReportSource = rp

        objReporte.Text = "Listado de Artículos con imagenes"
        objReporte.Show()
    End Sub

#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call Imprimir()
    End Sub

    Private Sub FrmPruebaImagenes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        
        Call oConexion.BDD_("Inventario")
        unArticulo = New Articulos(StrCon)
        
    End Sub
    ''' <summary>
    ''' Opens the connection only around Fill. Throw rethrows the original exception, and Finally
    ''' disposes the connection whether Fill succeeds or fails.
    ''' </summary>
    Private Sub carga_articulos()


        Call oConexion.BDD_("Inventario")
        Dim oCon As New SqlClient.SqlConnection(StrCon)


        Dim cmd As New SqlClient.SqlCommand
        Dim da As New SqlClient.SqlDataAdapter
        ' TOP(200) with no ORDER BY leaves it to the server to choose which 200 rows are returned.
        cmd.CommandText = "Select TOP(200) *  FROM InvArticulos"
        cmd.Connection = oCon
        da.SelectCommand = cmd


        Try
            oCon.Open()

            da.Fill(ds)

            oCon.Close()

        Catch ex As Exception

            ' A bare Throw keeps the original stack trace for the caller.
            Throw
        Finally
            oCon.Dispose()
        End Try


    End Sub


End Class
