Imports System.Xml
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos

Namespace BusinessLayer

    ''' <summary>The foreign-trade complement of the vouchers: books gComercioExterior, gComercioExteriorMercancia, gMercanciaDescripcionEspecifica.</summary>
    Public Class CLS_gComercioExteriorBAL

        ''' <summary>
        ''' Connection used to build the data object in DeleteComercioExterior and passed to
        ''' InsertObject by each Save method.
        ''' </summary>
        Public Property ConnectionString As String

        ''' <summary>
        ''' Any kind other than the two named here, including "ComercioExterior" or an unrecognised
        ''' value, maps to the header book gComercioExterior.
        ''' </summary>
        Private Shared Function BookOf(ByVal Kind As String) As String
            Select Case Kind
                Case "Mercancia" : Return "gComercioExteriorMercancia"
                Case "DescripcionEspecifica" : Return "gMercanciaDescripcionEspecifica"
                Case Else : Return "gComercioExterior"
            End Select
        End Function

        ''' <summary>Deletes the records of a kind (ComercioExterior, Mercancia, DescripcionEspecifica) that belong to the record OperacionId.</summary>
        Public Function DeleteComercioExterior(ByVal Kind As String, ByVal OperacionId As Integer) As Integer
            Dim dal As New CLS_gMaestraDAL With {.ConnectionString = ConnectionString}
            ' Turns the book name into its physical header table, using the same connection as the
            ' data object.
            Dim table = New CoreFoundation.eBook.DataLayer.CLS_MAESTRA With {.ConnectionString = dal.ConnectionString}.GetHeaderTableName(BookOf(Kind))
            ' A book with no table yet deletes nothing and returns 0, so no DELETE is built from
            ' an empty name.
            If String.IsNullOrEmpty(table) Then Return 0
            ' The table name is formatted into the SQL because it cannot be a parameter, while
            ' OperacionId goes in as @id; the result is whatever dal.ExecuteNonQuery reports.
            Return dal.ExecuteNonQuery(String.Format("DELETE FROM {0} WHERE OperacionId = @id", table), {"@id"}, {OperacionId})
        End Function

        ''' <summary>Saves the complement of the gMaestra record MaestraId; returns its record number.</summary>
        Public Function Save_ComercioExterior(ByVal Info As CLS_ComercioExteriorInfo, ByVal MaestraId As Integer) As Integer
            ' OperacionId links each record to its parent, so the calls must run in order: this
            ' one returns the ComercioExteriorId that Save_Mercancia needs, and that return is the
            ' MercanciaId for Save_DescripcionEspecifica.
            Info.OperacionId = MaestraId
            ' The new Id is written back onto Info, so the caller can pass the same object's Id to
            ' the child saves.
            Info.Id = InsertObject("gComercioExterior", Info, ConnectionString)
            Return Info.Id
        End Function

        ''' <summary>Saves a Mercancia of the complement ComercioExteriorId; returns its record number.</summary>
        Public Function Save_Mercancia(ByVal Info As CLS_Mercancia, ByVal ComercioExteriorId As Integer) As Integer
            Info.OperacionId = ComercioExteriorId
            Info.Id = InsertObject("gComercioExteriorMercancia", Info, ConnectionString)
            Return Info.Id
        End Function

        ''' <summary>
        ''' Saves one DescripcionEspecifica under the Mercancia record MercanciaId and returns its
        ''' record number.
        ''' </summary>
        Public Function Save_DescripcionEspecifica(ByVal Info As CLS_DescripcionEspecifica, ByVal MercanciaId As Integer) As Integer
            Info.OperacionId = MercanciaId
            Info.Id = InsertObject("gMercanciaDescripcionEspecifica", Info, ConnectionString)
            Return Info.Id
        End Function

        ''' <summary>The foreign-trade complement of the XML text (an empty list when it has none).</summary>
        Public Shared Function FromXml(ByVal Xml As String) As List(Of CLS_ComercioExteriorInfo)
            Dim list As New List(Of CLS_ComercioExteriorInfo)
            ' Null or empty text returns the empty list without parsing; malformed non-empty text
            ' makes LoadXml throw.
            If String.IsNullOrEmpty(Xml) Then Return list
            ' With no resolver, external DTDs or entities are not fetched while loading.
            Dim doc As New XmlDocument With {.XmlResolver = Nothing}
            doc.LoadXml(Xml)
            Dim A = Function(e As XmlElement, n As String) CLS_IoXMLBAL.Attr(e, n)
            ' Matching on LocalName finds ComercioExterior elements at any depth under any prefix
            ' (for example cce11:ComercioExterior), and each one becomes one list entry.
            For Each ce In doc.GetElementsByTagName("*").OfType(Of XmlElement).Where(Function(e) e.LocalName = "ComercioExterior")
                Dim info As New CLS_ComercioExteriorInfo With {.Version = A(ce, "Version"), .TipoOperacion = A(ce, "TipoOperacion"), .ClaveDePedimento = A(ce, "ClaveDePedimento"),
                    .CertificadoOrigen = A(ce, "CertificadoOrigen"), .Incoterm = A(ce, "Incoterm"), .Subdivision = A(ce, "Subdivision"),
                    .TipoCambioUSD = Dbl(A(ce, "TipoCambioUSD")), .TotalUSD = Dbl(A(ce, "TotalUSD"))}
                ' The search runs only under this complement, so Mercancia elements at any depth
                ' below it are read and those of another complement are not.
                For Each m In ce.GetElementsByTagName("*").OfType(Of XmlElement).Where(Function(e) e.LocalName = "Mercancia")
                    Dim mer As New CLS_Mercancia With {.NoIdentificacion = A(m, "NoIdentificacion"), .FraccionArancelaria = A(m, "FraccionArancelaria"),
                        .CantidadAduana = Dbl(A(m, "CantidadAduana")), .UnidadAduana = A(m, "UnidadAduana"), .ValorUnitarioAduana = Dbl(A(m, "ValorUnitarioAduana")),
                        .ValorDolares = Dbl(A(m, "ValorDolares"))}
                    ' Only direct children named DescripcionesEspecificas count; each one adds a
                    ' single description to this Mercancia.
                    For Each d In m.ChildNodes.OfType(Of XmlElement).Where(Function(e) e.LocalName = "DescripcionesEspecificas")
                        mer.DescripcionesEspecificas.Add(New CLS_DescripcionEspecifica With {.Marca = A(d, "Marca"), .Modelo = A(d, "Modelo"), .SubModelo = A(d, "SubModelo"), .NumeroSerie = A(d, "NumeroSerie")})
                    Next
                    info.Mercancias.Add(mer)
                Next
                list.Add(info)
            Next
            Return list
        End Function

    End Class

End Namespace
