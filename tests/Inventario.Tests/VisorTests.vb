Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms
Imports Inventario
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components

''' <summary>
''' Report drill-down (FrmVisorStimulsoft): a double-clicked text of a listed report opens the
''' document its tag names.
''' </summary>
Public Class VisorTests

    Public Sub New()
        BaseDeDatos.Preparar()
    End Sub

    Private Shared Sub DobleClic(visor As FrmVisorStimulsoft, reporte As String, tag As String)
        Dim texto As New StiText With {.TagValue = tag, .Report = New StiReport With {.ReportName = reporte}}
        GetType(FrmVisorStimulsoft).GetMethod("StiViewerControl1_DoubleClickComponent", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(visor, New Object() {texto, EventArgs.Empty})
    End Sub

    Private Shared Function Entradas(numero As String) As List(Of FrmEntrada)
        Return Application.OpenForms.OfType(Of FrmEntrada)().Where(Function(f) f.txtNuminv.Text = numero).ToList()
    End Function

    ' Rules: the tag "grudoc @ coddoc @ numinv" of the receipts report is split on "@" and trimmed;
    ' group 1 code 1 opens FrmEntrada with the whole eleven-slot array as its Tag, showing that
    ' number; a second double-click brings that form forward instead of opening another; a report
    ' whose name is not listed ignores the double-click.
    <Fact>
    Public Sub DobleClicEnRecepcionAbreLaEntrada()
        Dim numero As String = CStr(900 + (DateTime.Now.Ticks \ 10000000) Mod 99)
        Using cn As New SqlConnection(StrCon)
            cn.Open()
            Using cmd As New SqlCommand("DELETE FROM invEncabezado WHERE coddoc = 1 AND numinv = @n; INSERT INTO invEncabezado (coddoc, numinv, fecdoc, rutcte) VALUES (1, @n, GETDATE(), 0)", cn)
                cmd.Parameters.AddWithValue("@n", CLng(numero))
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Using visor As New FrmVisorStimulsoft
            Try
                DobleClic(visor, "Informe de Guías de Despacho", "1 @ 1 @ " & numero)
                Assert.Empty(Entradas(numero))

                DobleClic(visor, "Entregas por Solicitud", "1 @ 1 @ " & numero)
                Dim abiertas = Entradas(numero)
                Assert.Single(abiertas)
                Dim datos = Assert.IsType(Of String())(abiertas(0).Tag)
                Assert.Equal(11, datos.Length)
                Assert.Equal({"1", "1", numero, Nothing}, datos.Take(4).ToArray())

                DobleClic(visor, "Entregas por Solicitud", "1 @ 1 @ " & numero)
                Assert.Single(Entradas(numero))
            Finally
                For Each f In Application.OpenForms.OfType(Of FrmEntrada)().ToList()
                    f.Close()
                Next
            End Try
        End Using
    End Sub

End Class
