Imports System.Data.SqlClient
Imports DevComponents.DotNetBar


Public Class FrmArchivos
    Dim oConexion As New ClsConexion
    Dim fdlg As New OpenFileDialog
    Dim fs As System.IO.FileStream
    Dim mcorr_documento As Integer
    Dim bw As System.IO.BinaryWriter

    Private Sub ButtonX1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonX1.Click
        guardar_Archivo()
    End Sub

    ''' <summary>
    ''' Stores SourceBytes as a FILESTREAM row through FSInsert. On any error the stream is closed,
    ''' the transaction is rolled back and the caller is not told. The connection is closed in any
    ''' case.
    ''' </summary>
    Public Sub WriteFileStream(ByVal Description As String, ByVal SourceBytes() As Byte)
        'Comentar las siguientes lineas si se usa el procedimietno almacenado. 
        Dim sPath As String
        Dim bytes() As Byte
        'Abrir conexción transaccional con la base de datos.  
        Dim fsCon As SqlConnection = Nothing
        'iniciar transaccion .  
        Dim fstran As SqlTransaction = Nothing
        Dim fs As SqlTypes.SqlFileStream = Nothing
        Try
            'abrir conexion .   
            oConexion.BDD_("Alremex")

            'obtiene el string de conexion del archivo de configuracion.  
            fsCon = New SqlConnection(StrCon)
            'abrir la conexion  
            fsCon.Open()
            ' FILESTREAM access needs an open transaction, because the context token below is only
            ' issued inside one.
            fstran = fsCon.BeginTransaction()
            'realizar la transaccion q insert el filestream los campos q no son filestream los puede incluir el 
            'aqui por ejemplo se puede almcenar con qien se hizo la transaction, donde se puede insertar a q grupo
            'pertenece , en fin
            Dim cmd As New SqlCommand("FSInsert", fsCon, fstran)
            ' FSInsert must return one row, with the id in column 0 and the FILESTREAM path in
            ' column 1.
            cmd.CommandType = CommandType.StoredProcedure
            'adiciinar los parametros  
            cmd.Parameters.Add(New SqlParameter("Description", Description))
            'obtener el path del filestream   
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.SingleRow)
            'leer los datos traidos de la ejecucion del sp  
            reader.Read()
            'tomar el guid para futuros localizaciones  
            Dim ID As String = reader(0).ToString()
            'obtiene el path.     
            sPath = reader(1).ToString()
            ' The reader must be closed before the next command runs on the same connection.
            reader.Close()
            ' obtenrer el token de la transaccion  
            Dim cmdContext As New SqlCommand("SELECT GET_FILESTREAM_TRANSACTION_CONTEXT()", fsCon, fstran)
            Dim objT As Object
            objT = cmdContext.ExecuteScalar()
            bytes = objT
            'crear filestream con el path del archivo almacenado  
            fs = New SqlTypes.SqlFileStream(sPath, bytes, IO.FileAccess.Write)
            'escribir el archivo  
            fs.Write(SourceBytes, 0, SourceBytes.Length)
            ' The stream is closed before Commit, since its token belongs to this transaction.
            fs.Close()
            fstran.Commit()
        Catch ex As Exception
            'realizar rollback  
            fs?.Close()
            fstran?.Rollback()
        Finally
            fsCon?.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the FILESTREAM content stored for ID and returns Nothing on any error.
    ''' </summary>
    Public Function ReadFileStream(ByVal ID As Guid) As Byte()
        'comentar si se usa el procedimiento almacenado .  
        Dim sPath As String
        'abrir conexion  
        Dim fsCon As SqlConnection = Nothing
        'iniciar transaccion  
        Dim fstran As SqlTransaction = Nothing
        Dim file As SqlTypes.SqlFileStream = Nothing
        Try
            oConexion.BDD_("Alremex")

            'obtiene cadena de conexccion  
            fsCon = New SqlConnection(StrCon)
            'abrir la conexion  
            fsCon.Open()
            fstran = fsCon.BeginTransaction()
            'declarar variable de control para el archivo,path ,token, y bytes del archivo.  
            'realizar la iniciacion del path        

            Dim token() As Byte
            'lee el archivo  
            Dim cmd As New SqlCommand("FSGet", fsCon, fstran)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@ID", ID)
            'obtener el path del filestream .    
            Dim reader As SqlDataReader = cmd.ExecuteReader(CommandBehavior.SingleRow)
            ' FSGet must return the path in column 0 and the transaction token in column 1.
            reader.Read()
            'obtinene el path  
            sPath = reader(0).ToString()
            'reader(1) tiene el token de la transaccion.  
            token = reader(1)
            reader.Close()
            'obtener el filestream  
            file = New SqlTypes.SqlFileStream(sPath, token, IO.FileAccess.ReadWrite,
            IO.FileOptions.None, 0)
            Dim b() As Byte = New Byte(file.Length - 1) {}

            'leer el archivo  
            file.Read(b, 0, b.Length)
            file.Close()

            ' This commits only after the file stream is closed, as in WriteFileStream.
            fstran.Commit()
            'retorna los bytes del archivo  
            Return b
        Catch ex As Exception
            'roolback.  
            file?.Close()
            fstran?.Rollback()
            Return Nothing
        Finally
            fsCon?.Close()
        End Try
    End Function
    ''' <summary>
    ''' Lets the user pick a file and inserts its bytes into Archivos as varbinary, with the
    ''' description "ARCHIVO".
    ''' </summary>
    Public Function guardar_Archivo()
        oConexion.BDD_("Alremex")

        Dim conn As New SqlConnection(StrCon)
        ' Each save gets a new identifier, and its 36-character text fits the 100-character @Id.
        Dim guid As String = System.Guid.NewGuid().ToString()
        Dim strPath As Object = ""
        Dim ofd As New System.Windows.Forms.OpenFileDialog()
        Dim strFilter As String = ofd.Filter
        ofd.Title = "Abrir Archivo de Texto"
        If (ofd.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            strPath = ofd.FileName
        Else
            ' Cancelling the dialog ends here, before any file is opened or connection is used.
            Return Nothing
        End If
        Dim arc As System.IO.FileStream = System.IO.File.OpenRead(strPath)
        Dim bytes(arc.Length - 1) As Byte

        Try
            conn.Open()
            arc.Read(bytes, 0, arc.Length)
            Dim Sent As New SqlCommand("insert into Archivos(Id,DESCRIPCION,Archivo) VALUES (@Id,@DESCRIPCION,@ARCHIVO)", conn)
            Sent.Parameters.Add("@Id", SqlDbType.VarChar, 100).Value = guid
            Sent.Parameters.Add("@DESCRIPCION", SqlDbType.NVarChar, 100).Value = "ARCHIVO"
            Sent.Parameters.Add("@ARCHIVO", SqlDbType.VarBinary).Value = bytes
            Sent.ExecuteNonQuery()
            MsgBox("Documento guardado")
        Catch ex As Exception
            MsgBox("Error al almacenar el dato:" + ex.ToString)
        End Try
    End Function
End Class
