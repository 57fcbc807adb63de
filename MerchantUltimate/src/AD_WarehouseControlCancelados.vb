' Gives the calling code access to stored procedures about users, warehouses, cancelled pallets
' and cart items, and exports a grid to PDF. Each query method opens its own MySQL connection,
' runs one stored procedure with typed parameters and loads the result set into a new DataTable.
' Any exception in a query is swallowed and shows up only as a Nothing return, so callers must
' check for Nothing before using the table. ExportPDF does not use the queries: it renders
' whatever grid it is given and then opens the output folder.
Imports System.Data
Imports System.Configuration
Imports MySqlConnector
Imports System.IO
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Diagnostics
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls

Public Class AD_WarehouseControlCancelados

    ''' <summary>
    ''' Untyped, so it holds an Object, and it is read once per instance when the instance is built.
    ''' If the "db_conn" entry is absent, ConnectionStrings returns Nothing and reading
    ''' ConnectionString throws while the instance is being constructed.
    ''' </summary>
    Private conexion = ConfigurationManager.ConnectionStrings("db_conn").ConnectionString

    ''' <summary>
    ''' Public, so other code can read or replace it directly. The Instancia property below fills it
    ''' only when it is still Nothing, and the public constructor still allows separate instances.
    ''' </summary>
    Public Shared _instancia As AD_WarehouseControlCancelados = Nothing

    ' Clase COnstructor
    Public Sub New()

    End Sub

    Private Shared ReadOnly Property Instancia() As AD_WarehouseControlCancelados
        Get
            If _instancia Is Nothing Then
                _instancia = New AD_WarehouseControlCancelados()
            End If
            Return _instancia
        End Get
    End Property


    ''' <summary>
    ''' An empty table means the procedure returned no rows, and Nothing means the call failed. The
    ''' same contract holds for every query method here.
    ''' </summary>
    Public Function GetUsers(ByVal Var_WareHouse_Id As Integer) As System.Data.DataTable
        Dim DataTable As DataTable = New DataTable
        Using connection As New MySqlConnection(conexion)
            Dim command = New MySqlCommand("SP_SelectUsersReceptionReturnsII", connection)
            Try
                command.CommandType = CommandType.StoredProcedure
                command.Parameters.Clear()
                command.Parameters.Add("@Var_WareHouse_Id", MySqlConnector.MySqlDbType.Int32)
                command.Parameters("@Var_WareHouse_Id").Value = Var_WareHouse_Id

                connection.Open()
                Dim reader As MySqlDataReader = command.ExecuteReader
                ' Load reads the whole result set, so the connection can be closed right after. If
                ' anything throws first, the Using block still disposes the connection.
                DataTable.Load(reader)
                connection.Close()

            Catch ex As Exception
                ' Drops the partly built table so the caller cannot mistake a failure for an empty
                ' result.
                DataTable = Nothing

            End Try
        End Using
        Return DataTable
    End Function

    ''' <summary>
    ''' Takes no parameters and returns whatever rows the procedure selects, under the same
    ''' Nothing-on-failure rule.
    ''' </summary>
    Public Function GetWareHouse() As System.Data.DataTable
        Dim DataTable As DataTable = New DataTable
        Using connection As New MySqlConnection(conexion)
            Dim command = New MySqlCommand("SP_GetWarehouse", connection)
            Try
                command.CommandType = CommandType.StoredProcedure
                command.Parameters.Clear()

                connection.Open()
                Dim reader As MySqlDataReader = command.ExecuteReader
                DataTable.Load(reader)
                connection.Close()

            Catch ex As Exception
                DataTable = Nothing

            End Try
        End Using
        Return DataTable
    End Function

    ''' <summary>
    ''' Renders the grid's columns and rows as a PDF table and writes it to a file named after
    ''' tipopallet and batch. batch, the current user's email, namerecibe and tipopallet are handed
    ''' to the page event.
    ''' </summary>
    Public Sub ExportPDF(batch As String, dgw As DataGridView, namerecibe As String, tipopallet As String)

        ' Removes the column from the caller's grid itself, not a copy, and only while the grid
        ' still has it, so a second export of the same grid does not fail here. It must run before
        ' the table is sized below.
        If dgw.Columns.Contains("Entrega_FENVEVIA") Then
            dgw.Columns.Remove("Entrega_FENVEVIA")
        End If
        Dim bfTimes As BaseFont = iTextSharp.text.pdf.BaseFont.CreateFont(
            "Helvetica",
            "Cp1250",
            True)


        ' The column count is read after the removal above, so the table expects exactly one cell
        ' per remaining grid column. PdfPTable wraps cells into rows by that count. With 5 columns
        ' and 2 grid rows, 5 header cells and 10 data cells fill 3 table rows.
        Dim pdfTable As PdfPTable = New PdfPTable(dgw.ColumnCount)
        pdfTable.DefaultCell.Padding = 3
        pdfTable.WidthPercentage = 100
        pdfTable.HorizontalAlignment = Element.ALIGN_LEFT
        pdfTable.DefaultCell.BorderWidth = 1

        Dim headerFont As Font = FontFactory.GetFont("Arial", 10)
        Dim cellFont As Font = FontFactory.GetFont("Arial", 8)

        ' Requires ModelUser.ds_userinfo to hold a first table with at least one row, or this line
        ' throws before any file is written.
        Dim email = ModelUser.ds_userinfo.Tables(0).Rows(0).Item("email")

        ' Walks the Columns collection in its own order, which includes hidden columns, so hidden
        ' columns appear in the PDF as well.
        For Each column As DataGridViewColumn In dgw.Columns
            Dim pdfCell As PdfPCell = New PdfPCell(New Phrase(column.HeaderText, headerFont))
            pdfCell.BackgroundColor = New BaseColor(240, 240, 240)
            pdfTable.AddCell(pdfCell)
        Next

        For Each row As DataGridViewRow In dgw.Rows
            For Each cell As DataGridViewCell In row.Cells
                Try
                    ' Convert.ToString turns a Nothing cell value into an empty string, so empty
                    ' cells still take up their slot.
                    pdfTable.AddCell(New Phrase(Convert.ToString(cell.Value), cellFont))
                Catch
                End Try
            Next
        Next

        ' The output folder is fixed and is created on first use.
        Dim direct = "C:\MerchantExport\"

        If Not Directory.Exists(direct) Then
            Directory.CreateDirectory(direct)
        End If

        ' FileMode.Create overwrites an earlier export with the same name. For example, tipopallet
        ' "A" and batch "123" always write C:\MerchantExport\A_123.pdf.
        Using stream As New FileStream(direct & tipopallet & "_" & batch & ".pdf", FileMode.Create)
            ' Landscape letter page with margins, in points, of 30 left, 20 right, 50 top and 40
            ' bottom.
            Dim pdfDoc As New Document(PageSize.LETTER.Rotate(), 30.0F, 20.0F, 50.0F, 40.0F)
            Dim writer As PdfWriter = PdfWriter.GetInstance(pdfDoc, stream)

            ' Assigned before Open so the writer raises its page events for the first page too.
            writer.PageEvent = New HeaderFoter(batch, email, namerecibe, tipopallet)
            pdfDoc.Open()
            pdfDoc.Add(pdfTable)

            ' Closing the document flushes the PDF into the stream, so it has to happen before the
            ' stream is closed.
            pdfDoc.Close()
            stream.Close()
        End Using

        ' Opens the folder through the shell once the file is complete, rather than opening the
        ' PDF itself.
        Process.Start("C:\MerchantExport")
    End Sub

    ''' <summary>
    ''' All six values go to the procedure unchanged. How the dates, the two flags, the warehouse
    ''' and the batch combine into a filter is decided entirely inside SP_SelectPalletsCancelled.
    ''' </summary>
    Public Function GetPalletsCancelled(FechaInicio As Date, FechaFin As Date, check As Boolean, warehouse_id As Integer, todos As Boolean, Batch As String) As System.Data.DataTable
        Dim DataTable As DataTable = New DataTable
        Using connection As New MySqlConnection(conexion)
            Dim command = New MySqlCommand("SP_SelectPalletsCancelled", connection)
            Try
                command.CommandType = CommandType.StoredProcedure
                command.Parameters.Clear()
                command.Parameters.Add("@var_FechaInicio", MySqlConnector.MySqlDbType.DateTime, 20)
                command.Parameters.Add("@var_FechaFin", MySqlConnector.MySqlDbType.DateTime, 20)
                command.Parameters.Add("@var_Check", MySqlConnector.MySqlDbType.Bit)
                command.Parameters.Add("@var_warehouse", MySqlConnector.MySqlDbType.Int32)
                command.Parameters.Add("@var_todos", MySqlConnector.MySqlDbType.Bit)
                command.Parameters.Add("@var_Batch", MySqlConnector.MySqlDbType.VarChar, 20)

                command.Parameters("@var_FechaInicio").Value = FechaInicio
                command.Parameters("@var_FechaFin").Value = FechaFin
                command.Parameters("@var_Check").Value = check
                command.Parameters("@var_warehouse").Value = warehouse_id
                command.Parameters("@var_todos").Value = todos
                command.Parameters("@var_Batch").Value = Batch

                connection.Open()
                Dim reader As MySqlDataReader = command.ExecuteReader
                DataTable.Load(reader)
                connection.Close()

            Catch ex As Exception
                DataTable = Nothing

            End Try
        End Using
        Return DataTable
    End Function

    ''' <summary>
    ''' No return type is declared, so the result comes back as Object and callers must convert it
    ''' to DataTable. The day count is passed through to the procedure as given.
    ''' </summary>
    Public Function _loadCartItems(ByVal var_tracking_number As String, dias_validaciones_empaque As Integer)
        Dim DataTable As DataTable = New DataTable
        Using connection As New MySqlConnection(conexion)
            Dim command = New MySqlCommand("SP_LoadCartItems", connection)
            Try
                command.CommandType = CommandType.StoredProcedure
                command.Parameters.Clear()
                command.Parameters.Add("@var_tracking_number", MySqlConnector.MySqlDbType.VarChar, 20)
                command.Parameters.Add("@dias_validaciones_empaque", MySqlConnector.MySqlDbType.Int32)
                command.Parameters("@var_tracking_number").Value = var_tracking_number
                command.Parameters("@dias_validaciones_empaque").Value = dias_validaciones_empaque
                connection.Open()
                Dim reader As MySqlDataReader = command.ExecuteReader
                DataTable.Load(reader)
                connection.Close()

            Catch ex As Exception
                DataTable = Nothing

            End Try
        End Using
        Return DataTable
    End Function

    ''' <summary>
    ''' Same pattern as _loadCartItems, but it sends only the tracking number to a different
    ''' procedure.
    ''' </summary>
    Public Function _loadCartItemsII(ByVal var_tracking_number As String)
        Dim DataTable As DataTable = New DataTable
        Using connection As New MySqlConnection(conexion)
            Dim command = New MySqlCommand("SP_LoadCartItemsII", connection)
            Try
                command.CommandType = CommandType.StoredProcedure
                command.Parameters.Clear()
                command.Parameters.Add("@var_tracking_number", MySqlConnector.MySqlDbType.VarChar, 20)
                command.Parameters("@var_tracking_number").Value = var_tracking_number
                connection.Open()
                Dim reader As MySqlDataReader = command.ExecuteReader
                DataTable.Load(reader)
                connection.Close()

            Catch ex As Exception
                DataTable = Nothing

            End Try
        End Using
        Return DataTable
    End Function

    ''' <summary>
    ''' Returns the procedure's rows for the tracking number as they are. What those rows mean for
    ''' the cancelled status is left to the caller.
    ''' </summary>
    Public Function ValidaStatusCancelado(ByVal var_tracking_number As String)
        Dim DataTable As DataTable = New DataTable
        Using connection As New MySqlConnection(conexion)
            Dim command = New MySqlCommand("SP_ValidaStatusCancelado", connection)
            Try
                command.CommandType = CommandType.StoredProcedure
                command.Parameters.Clear()
                command.Parameters.Add("@var_tracking_number", MySqlConnector.MySqlDbType.VarChar, 20)
                command.Parameters("@var_tracking_number").Value = var_tracking_number
                connection.Open()
                Dim reader As MySqlDataReader = command.ExecuteReader
                DataTable.Load(reader)
                connection.Close()

            Catch ex As Exception
                DataTable = Nothing

            End Try
        End Using
        Return DataTable
    End Function
End Class
