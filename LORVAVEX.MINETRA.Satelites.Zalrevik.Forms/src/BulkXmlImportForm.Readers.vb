' Reads values out of invoice data for the bulk import form: discount totals from parsed cfdv3_3
' and cfdv3_2 comprobantes, the numOrden addenda value, and the ValesDeDespensa complement with
' its concept lines. The XML readers take the raw text from a CLS_gMaestraInfo, parse it with
' XmlDocument, and tag what they find with that record's uuid. Parse and read failures inside
' their Try blocks come back as Nothing instead of an exception, so callers must check for
' Nothing.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLogic
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.cfdv3_3
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Common
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Presentation.Classes
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Presentation.Classes.AuxiliaryClasses
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Presentation.ZalrevikReports
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Presentation.Helpers
Imports LORVAVEX.MINETRA.WinForms.eBookCustomFilters
Imports LORVAVEX.MINETRA.CORE.EntityObjects
Imports CrystalDecisions.Shared
Imports DevExpress.Utils
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core
Imports LORVAVEX.MINETRA.Logic
Imports CrystalDecisions.CrystalReports.Engine
Imports CFDLib
Imports System.Xml
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Export.eFacturas
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.Common.Enumerations
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Presentation.ZalrevikFormats

Partial Public Class BulkXmlImportForm
    Inherits eBookGeneralRibbonForm

    ''' <summary>
    ''' A nonzero header Descuento is returned unchanged. Only when it is zero are the concept
    ''' discounts summed, and any that are not positive are skipped. Example: header 0 with concepts
    ''' 5, -2 and 3 gives 8, while header 10 gives 10 whatever the concepts hold. The working value
    ''' is a Double and is converted to Decimal on return.
    ''' </summary>
    Private Function GetDescuento33(Comprobante As LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.cfdv3_3.Comprobante) As Decimal
        Dim decDescuento As Double = Comprobante.Descuento
        If decDescuento = 0 Then
            For intIndexConcepto As Integer = 0 To Comprobante.Conceptos.Count - 1
                decDescuento += If(Comprobante.Conceptos(intIndexConcepto).Descuento > 0, Comprobante.Conceptos(intIndexConcepto).Descuento, 0)
            Next
        End If

        Return decDescuento
    End Function

    ''' <summary>
    ''' Unlike the 3.3 reader, there is no fallback to concept discounts, so a zero header always
    ''' yields zero.
    ''' </summary>
    Private Function GetDescuento32(Comprobante As LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.cfdv3_2.Comprobante) As Decimal
        Dim decDescuento As Double = Comprobante.descuento

        Return decDescuento
    End Function

    ''' <summary>
    ''' Fills and returns the AddendaNumOrden instance the caller passed in, not a new one. Nothing
    ''' means the XML did not load, no non-blank numOrden was found, or an exception was raised.
    ''' </summary>
    Public Function GetAddendaNumOrden(gMaestraInfo As CLS_gMaestraInfo, AddendaNumOrden As CLS_AddendaNumOrden_Info) As CLS_AddendaNumOrden_Info
        Try
            Dim numOrden As String = String.Empty
            Dim LecturaXMLTimbrado As String = gMaestraInfo.XML
            Dim XmlDoc As New XmlDocument()

            Try
                XmlDoc.LoadXml(LecturaXMLTimbrado)
            Catch ex As Exception
                Return Nothing
            End Try

            If XmlDoc IsNot Nothing AndAlso XmlDoc.DocumentElement IsNot Nothing Then
                Dim NUM_ORDEN As XmlNodeList
                ' GetElementsByTagName matches on the qualified name across the whole document, so
                ' only elements named exactly numOrden, with no prefix, are found.
                NUM_ORDEN = XmlDoc.GetElementsByTagName("numOrden")

                ' The loop keeps the first element whose text is not blank. If every match is
                ' blank, numOrden ends up blank and the method returns Nothing below.
                For Each Numeros As XmlNode In NUM_ORDEN
                    numOrden = Numeros.InnerText

                    If Not String.IsNullOrWhiteSpace(numOrden) Then
                        Exit For
                    End If
                Next

                If Not String.IsNullOrWhiteSpace(numOrden) Then
                    AddendaNumOrden.numOrden = numOrden
                    AddendaNumOrden.UUID = gMaestraInfo.uuid
                Else
                    Return Nothing
                End If

            End If
        Catch ex As Exception
            Return Nothing
        End Try

        Return AddendaNumOrden
    End Function

    ''' <summary>
    ''' Builds a new header object from the complement's attributes and adds one detail row per
    ''' Concepto element.
    ''' </summary>
    Public Function GetComplementoValesDeDespensa(gMaestraInfo As CLS_gMaestraInfo) As CLS_ValesDeDespensa_Info
        Dim ValesDeDespensa As New CLS_ValesDeDespensa_Info
        Dim listaDetalle As New List(Of CLS_ValesDeDespensaDET_Info)
        Dim strXML As String = gMaestraInfo.XML
        Dim xmlDoc As New XmlDocument

        Try
            xmlDoc.LoadXml(strXML)
        Catch ex As Exception
            Return Nothing
        End Try

        Try
            Dim CADecimales As XmlNodeList
            ' Attribute names are lowercased before matching, so their casing in the XML does not
            ' matter. If several such nodes exist, later ones overwrite values from earlier ones.
            CADecimales = xmlDoc.GetElementsByTagName("valesdedespensa:ValesDeDespensa")

            For Each Nodo As XmlNode In CADecimales

                For Each Atributo As XmlAttribute In Nodo.Attributes

                    Select Case Atributo.Name.ToLower
                        Case "version"
                            ValesDeDespensa.version = Convert.ToDouble(Atributo.Value)

                        Case "tipooperacion"
                            ValesDeDespensa.tipoOperacion = Atributo.Value

                        Case "registropatronal"
                            ValesDeDespensa.registroPatronal = Atributo.Value

                        Case "numerodecuenta"
                            ValesDeDespensa.numeroDeCuenta = Atributo.Value

                        Case "total"
                            ValesDeDespensa.total = Convert.ToDouble(Atributo.Value)
                            ' The UUID is linked only when a total attribute is present.
                            ValesDeDespensa.UUID = gMaestraInfo.uuid
                    End Select

                Next
            Next

            ' Only the first Conceptos element is read. If there is none, the indexer yields
            ' Nothing and the chained call throws, which the Catch below turns into a Nothing
            ' result.
            Dim Conceptos As XmlNodeList = CType(xmlDoc.GetElementsByTagName("valesdedespensa:Conceptos")(0), XmlElement).GetElementsByTagName("valesdedespensa:Concepto")

            For Each Concepto As XmlNode In Conceptos
                Dim ValesDeDespensaDET As New CLS_ValesDeDespensaDET_Info
                For Each Atributo As XmlAttribute In Concepto.Attributes

                    Select Case Atributo.Name.ToLower

                        Case "identificador"
                            ValesDeDespensaDET.identificador = Atributo.Value

                        Case "fecha"
                            ValesDeDespensaDET.fecha = Convert.ToDateTime(Atributo.Value)

                        Case "rfc"
                            ValesDeDespensaDET.rfc = Atributo.Value

                        Case "curp"
                            ValesDeDespensaDET.curp = Atributo.Value

                        Case "nombre"
                            ValesDeDespensaDET.nombre = Atributo.Value

                        Case "numseguridadsocial"
                            ValesDeDespensaDET.numSeguridadSocial = Atributo.Value

                        Case "importe"
                            ValesDeDespensaDET.importe = Convert.ToDouble(Atributo.Value)

                    End Select
                Next
                ' Every Concepto becomes a detail row, even if none of its attributes matched a
                ' known name.
                listaDetalle.Add(ValesDeDespensaDET)
            Next

            If listaDetalle.Count > 0 Then ValesDeDespensa.Detalle = listaDetalle
        Catch ex As Exception
            Return Nothing
        End Try
        ' The header is returned only when Detalle holds at least one row.
        If ValesDeDespensa IsNot Nothing AndAlso ValesDeDespensa.Detalle.Count > 0 Then
            Return ValesDeDespensa
        Else
            Return Nothing
        End If

    End Function
End Class
