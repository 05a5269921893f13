Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer.Importacion
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Importacion

Namespace Global.LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Importacion

    ''' <summary>
    ''' One equivalence of the book gFieldsImport: the loader's table (BookOrigen) is written into the book
    ''' BookDestino, whose physical table is BookDestinoInterno, with the column pairs of Detalle.
    ''' </summary>
    Public Class CLS_FieldsImport_Info
        Public Property Id As Integer
        Public Property Producto As String
        Public Property BookOrigen As String
        Public Property BookDestino As String
        Public Property BookDestinoInterno As String
        Public Property Detalle As New List(Of CLS_FieldsImportDetail_Info)
    End Class

    Public Class CLS_FieldsImportDetail_Info
        Public Property CampoOrigen As String
        Public Property CampoDestino As String
    End Class

End Namespace

Namespace Global.LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer.Importacion

    ''' <summary>
    ''' The book gFieldsImport: header PRODUCTO, BOOK_ORIGEN, BOOK_DESTINO; detail CAMPO_ORIGEN, CAMPO_DESTINO.
    ''' </summary>
    Public Class CLS_FieldsImport_DAL
        Inherits CLS_BaseDataObject

        Public Const BookName As String = "gFieldsImport"

        ''' <summary>Creates the book when it is missing.</summary>
        Public Sub VerifyBook()
            Dim template As New CLS_Template With {.Description = BookName, .Version = "1"}
            Dim y As Integer = 5
            For Each spec As String In {"PRODUCTO:E", "BOOK_ORIGEN:E", "BOOK_DESTINO:E", "CAMPO_ORIGEN:D", "CAMPO_DESTINO:D"}
                Dim v() As String = spec.Split(":"c)
                y += 20
                template.Fields.Add(New CLS_Template_Fields With {.FieldName = v(0), .Description = v(0), .FieldType = "TEXTO", .Length = 200,
                                    .SectionType = v(1), .Coord_X = 5, .Coord_Y = y, .TabIndex = y, .Width = 200, .DefaultValue = ""})
            Next
            Dim book As New CLS_BookInfo With {.Name = BookName, .Description = BookName, .IsForModule = True, .ModuleName = "Zalrevik"}
            Dim structure_ As New CLS_BookStructure("Zalrevik", book, "Equivalencias de campos de la importación", template) With {.ConnectionString = ConnectionString}
            structure_.Execute()
        End Sub

        ''' <summary>The equivalences of the product, or Nothing when the book does not exist.</summary>
        Public Function GetFieldsByProduct(ByVal Producto As String) As List(Of CLS_FieldsImport_Info)
            Dim maestra As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
            Dim enc As String = maestra.GetHeaderTableName(BookName)
            If String.IsNullOrEmpty(enc) Then Return Nothing
            Dim det As String = maestra.GetDetailTableName(BookName)
            Dim list As New List(Of CLS_FieldsImport_Info)
            For Each r As DataRow In ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE PRODUCTO = @p ORDER BY NUM_DOC", enc), {"@p"}, {Producto}).Rows
                Dim info As New CLS_FieldsImport_Info With {.Id = CInt(r("NUM_DOC")), .Producto = r("PRODUCTO").ToString(),
                    .BookOrigen = r("BOOK_ORIGEN").ToString(), .BookDestino = r("BOOK_DESTINO").ToString()}
                ' Detail tables of the loader (…DET) go into the detail table of their book.
                info.BookDestinoInterno = If(info.BookOrigen.EndsWith("DET"), maestra.GetDetailTableName(info.BookDestino), maestra.GetHeaderTableName(info.BookDestino))
                For Each d As DataRow In ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE NUM_DOC = @d ORDER BY NUM_REN", det), {"@d"}, {info.Id}).Rows
                    info.Detalle.Add(New CLS_FieldsImportDetail_Info With {.CampoOrigen = d("CAMPO_ORIGEN").ToString(), .CampoDestino = d("CAMPO_DESTINO").ToString()})
                Next
                list.Add(info)
            Next
            Return list
        End Function

        ''' <summary>Replaces the equivalence of that product and origin table.</summary>
        Public Sub Save(ByVal Info As CLS_FieldsImport_Info)
            Dim maestra As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
            Dim enc As String = maestra.GetHeaderTableName(BookName)
            Dim det As String = maestra.GetDetailTableName(BookName)
            Dim names = {"@p", "@o"}, values = {CObj(Info.Producto), Info.BookOrigen}
            ExecuteNonQuery(String.Format("DELETE FROM {0} WHERE NUM_DOC IN (SELECT NUM_DOC FROM {1} WHERE PRODUCTO = @p AND BOOK_ORIGEN = @o)", det, enc), names, values)
            ExecuteNonQuery(String.Format("DELETE FROM {0} WHERE PRODUCTO = @p AND BOOK_ORIGEN = @o", enc), names, values)
            Dim detalle = Info.Detalle.Select(Function(d) New List(Of CLS_FieldValues) From {New CLS_FieldValues("CAMPO_ORIGEN", d.CampoOrigen), New CLS_FieldValues("CAMPO_DESTINO", d.CampoDestino)}).ToList()
            Info.Id = InsertinBook(BookName, New List(Of CLS_FieldValues) From {New CLS_FieldValues("PRODUCTO", Info.Producto),
                New CLS_FieldValues("BOOK_ORIGEN", Info.BookOrigen), New CLS_FieldValues("BOOK_DESTINO", Info.BookDestino)}, detalle, ConnectionString)
        End Sub

    End Class

End Namespace

''' <summary>
''' The field equivalences the CFDI import writes with (book gFieldsImport), and their load from a CSV file
''' (option GKC): a header line, then one line a column pair: Producto,BookOrigen,BookDestino,CampoOrigen,CampoDestino.
''' A line with no column pair gives an equivalence without pairs (columns copied by position).
''' </summary>
Public Class CLS_FieldsImport_BAL

    Private ReadOnly _FileName As String
    Public Property ConnectionString As String

    ''' <summary>FileName: the CSV that ImportarCSV reads; when empty, it is asked for.</summary>
    Public Sub New(ByVal FileName As String)
        _FileName = FileName
    End Sub

    Private Function DAL() As CLS_FieldsImport_DAL
        Return New CLS_FieldsImport_DAL With {.ConnectionString = ConnectionString}
    End Function

    Public Function GetFieldsByProduct(ByVal Producto As String) As List(Of CLS_FieldsImport_Info)
        Return DAL().GetFieldsByProduct(Producto)
    End Function

    ''' <summary>Loads the CSV into gFieldsImport (created when missing); returns the equivalences written.</summary>
    Public Function ImportarCSV() As Integer
        Dim fileName As String = _FileName
        If String.IsNullOrWhiteSpace(fileName) Then
            Using dlg As New OpenFileDialog With {.Filter = "CSV (*.csv)|*.csv", .Title = "Equivalencias de campos"}
                If dlg.ShowDialog() <> DialogResult.OK Then Throw New Exception("No se seleccionó archivo")
                fileName = dlg.FileName
            End Using
        End If
        Dim equivalencias As New List(Of CLS_FieldsImport_Info)
        For Each line As String In File.ReadAllLines(fileName).Skip(1)
            If String.IsNullOrWhiteSpace(line) Then Continue For
            Dim v() As String = line.Split(","c).Select(Function(s) s.Trim()).ToArray()
            If v.Length < 3 Then Throw New Exception(String.Format("Línea no válida: {0}", line))
            Dim info = equivalencias.Find(Function(x) x.Producto = v(0) AndAlso x.BookOrigen = v(1))
            If info Is Nothing Then
                info = New CLS_FieldsImport_Info With {.Producto = v(0), .BookOrigen = v(1), .BookDestino = v(2)}
                equivalencias.Add(info)
            End If
            If v.Length > 4 AndAlso v(3) <> "" Then info.Detalle.Add(New CLS_FieldsImportDetail_Info With {.CampoOrigen = v(3), .CampoDestino = v(4)})
        Next
        Dim data = DAL()
        data.VerifyBook()
        equivalencias.ForEach(Sub(x) data.Save(x))
        Return equivalencias.Count
    End Function

End Class
