/*
 * Builds rows in the shared DataSet `data` from parsed CFDI 3.3 and 4.0 invoices and from their
 * raw XML, as part of the partial class LoaderDataSet. Load_gMaestra_40All drives a 4.0 load. It
 * first obtains the gMaestra id, then calls the section loaders in a fixed order, passing that id
 * and the comprobante id along. If any step throws, it removes what was loaded. Every row key is
 * the target table's row count plus one. Section loaders find their master row with IdMaestra - 1
 * or take the last gMaestra row, so that row must be added first and rows must stay contiguous.
 * Every row also gets the same audit columns: creation time, LoaderSettings.User, and nulls or
 * zeros for the rest.
 */
using System;
using System.Data;
using System.Xml;
using CDatos;
using CLogErrores;
using CFDlibSerializer.Entities.Cfd33;
using CFDlibSerializer.Entities.Cfd40;
using CFDlibSerializer.Entities.SEnomina12;
using CFDlibSerializer.Entities.SEnomina12.Suministos;

namespace ImportCore.Loader
{
 public partial class LoaderDataSet
 {
  /// <summary>
  /// Metodo para llenar la entidad TipoRelacionCFDI y UUIDRelacionadoCFDI
  /// </summary>
  /// <param name="Comprobante"></param>
  private void Load_CFDIRelacionados_33(CFDlibSerializer.Entities.Cfd33.Comprobante Comprobante, int IdMaestra)
  {
   // Fills TipoRelacionCFDI and UUIDRelacionadoCFDI from a 3.3 comprobante. It adds at most one
   // TipoRelacionCFDI row per call, plus one UUIDRelacionadoCFDI row for each UUID listed in the
   // related entries. Each of those rows points back to the type row by IdTipo and to the master
   // by UUID and IdOperacion.
   try
   {
    // IdMaestra is treated as a 1-based row position, so IdMaestra 3 reads row index 2. The master
    // row must already be in gMaestra, or this indexing throws before anything is added.
    String UUIDMaestra = data.Tables["gMaestra"].Rows[IdMaestra - 1]["UUID"].ToString();

    // When there is no related block or no relation type, the method adds nothing. Related UUIDs
    // are never loaded without their type row.
    if (Comprobante.CfdiRelacionados != null && Comprobante.CfdiRelacionados.TipoRelacion != null)
    {
     // The key is the current row count plus one. With 4 rows already present the new row gets 5,
     // which is also stored as NUM_DOC.
     int IdTipo = data.Tables["TipoRelacionCFDI"].Rows.Count + 1;

     DataRow row_tipo = data.Tables["TipoRelacionCFDI"].NewRow();

     row_tipo["CVE_ENC"] = IdTipo;
     row_tipo["CVE_BLOQ"] = DBNull.Value;
     row_tipo["NUM_DOC"] = IdTipo;
     row_tipo["FHA_ALTA"] = DateTime.Now;
     row_tipo["FHA_CAMBIO"] = DBNull.Value;
     row_tipo["USUARIO"] = LoaderSettings.User;
     row_tipo["ULTIMOUSR"] = DBNull.Value;
     row_tipo["ACTUALIZADO"] = DBNull.Value;
     row_tipo["NUMDOCPADRE"] = 0;
     row_tipo["BLQPADRE"] = 0;
     row_tipo["CONT_ENC"] = 1;

     row_tipo["Tipo"] = Comprobante.CfdiRelacionados.TipoRelacion;
     row_tipo["UUIDMaestra"] = UUIDMaestra;
     // IdOperacion carries the master id, so type rows can be matched to their gMaestra row
     // without the UUID.
     row_tipo["IdOperacion"] = IdMaestra;

     row_tipo.Table.Rows.Add(row_tipo);


     //Llenado de la entidad UUIDRelacionadoCFDI
     foreach (CFDlibSerializer.Entities.Cfd33.ComprobanteCfdiRelacionadosCfdiRelacionado cfdiRelacionado in Comprobante.CfdiRelacionados.CfdiRelacionado)
     {
      // Null entries in the related array are skipped rather than failing the load.
      if (cfdiRelacionado != null)
      {
       char[] delimiterChars = { ',' };
       // A single UUID attribute may hold several comma-separated values. For example "aaa,
       // bbb,,ccc" has its spaces removed to give "aaa,bbb,,ccc", and the split with
       // RemoveEmptyEntries yields three UUIDs and so three rows.
       String _UUIDRelacionados = cfdiRelacionado.UUID.Replace(" ", string.Empty);
       string[] _UUIDS = _UUIDRelacionados.Split(delimiterChars, System.StringSplitOptions.RemoveEmptyEntries);

       foreach (String _UUID in _UUIDS)
       {
        // The count is read again for each UUID because the previous Add grew the table. Two UUIDs
        // added to an empty table get keys 1 and 2.
        int IdCFDIRelacionado = data.Tables["UUIDRelacionadoCFDI"].Rows.Count + 1;

        DataRow row_CfdiRelacionados = data.Tables["UUIDRelacionadoCFDI"].NewRow();

        row_CfdiRelacionados["CVE_ENC"] = IdCFDIRelacionado;
        row_CfdiRelacionados["CVE_BLOQ"] = DBNull.Value;
        row_CfdiRelacionados["NUM_DOC"] = IdCFDIRelacionado;
        row_CfdiRelacionados["FHA_ALTA"] = DateTime.Now;
        row_CfdiRelacionados["FHA_CAMBIO"] = DBNull.Value;
        row_CfdiRelacionados["USUARIO"] = LoaderSettings.User;
        row_CfdiRelacionados["ULTIMOUSR"] = DBNull.Value;
        row_CfdiRelacionados["ACTUALIZADO"] = DBNull.Value;
        row_CfdiRelacionados["NUMDOCPADRE"] = 0;
        row_CfdiRelacionados["BLQPADRE"] = 0;
        row_CfdiRelacionados["CONT_ENC"] = 1;

        row_CfdiRelacionados["IdTipo"] = IdTipo;
        // The type text is read back from row IdTipo - 1. This relies on the row added above
        // sitting at that position, which holds only while TipoRelacionCFDI keys run contiguously
        // from 1.
        row_CfdiRelacionados["TipoRelacion"] = data.Tables["TipoRelacionCFDI"].Rows[IdTipo - 1]["Tipo"].ToString();
        row_CfdiRelacionados["UUIDMaestra"] = UUIDMaestra;
        row_CfdiRelacionados["IdOperacion"] = IdMaestra;
        row_CfdiRelacionados["UUIDRelacionado"] = _UUID;

        row_CfdiRelacionados.Table.Rows.Add(row_CfdiRelacionados);

       }

      }
     }

    } //TipoCFDI != null

   }
   catch (Exception e)
   {
    // Rethrows a plain Exception that carries only the original message.
    throw new Exception(e.Message);
   }

  }//end Metodo Load_CFDIRelacionados_33

  // *******************************************************************************
  // *******************************************************************************
  private void Load_gMaestra_40All(DataSet dataSetXml, CFDlibSerializer.Entities.Cfd40.Comprobante cfdi40, String xmlcadena, String xmlPath)
  {
   // Both ids start at 0 so that the rollback in the catch can tell that no master or header row
   // was created when an early step fails.
   int IdgMaestra = 0;
   int IdComprobante = 0;
   // paso records which step was running. paso = k means steps 0 to k-1 finished, and the catch
   // hands this value to RemoveRowTablesBulk so it knows how far to undo. A new step inserted
   // between existing ones needs its own paso value in the same sequence.
   int paso = 0;
   try
   {
    IdgMaestra = 0;
    IdComprobante = 0;
    paso = 0;
    // G-Maestra esta a nivel global

    IdgMaestra = Load_gMaestra_40(cfdi40, dataSetXml, xmlcadena);

    // From here on IdgMaestra holds the id that Load_gMaestra_40 returned, and every later loader
    // uses it to attach rows to that master.
    paso = 1;
    Load_CFDIRelacionados_40(cfdi40, IdgMaestra);
    paso = 2;
    // The comprobante header id is needed by the detail loader and later by the payment and
    // receipt loaders, so the header must load before them.
    IdComprobante = Load_gComprobanteEnc_40(cfdi40, dataSetXml, IdgMaestra);
    paso = 3;
    Load_gComprobanteDet_40(cfdi40, IdComprobante);
    paso = 4;

    LoadImpuestos40(cfdi40, IdgMaestra);
    paso = 5;
    // Addenda and food-voucher data are read from the file at xmlPath, not from the deserialized
    // object.
    Load_Addenda_32_33_40(xmlPath, IdgMaestra);
    paso = 6;
    Load_ValesDeDespensa_32_33_40(xmlPath, IdgMaestra);

    paso = 7;
    // Complementos Comercio Exterior
    CargarComplementosComercioExterior40(cfdi40, IdgMaestra);

    paso = 8;
    // The fuel account statement is parsed from the XML text in xmlcadena.
    Load_EstadoDeCuentaCombustible_33_40(xmlcadena, IdgMaestra);

    paso = 9;
    Load_ComplementosPagos40(cfdi40, IdgMaestra, IdComprobante);

    paso = 10;
    // The 3.2 and 3.3 comprobante arguments are passed as null so that only the 4.0 object is
    // used.
    Load_gRecibos_32_33_40(xmlPath, null, null, cfdi40, IdgMaestra, IdComprobante, dataSetXml);
    paso = 11;
    Load_ACuentaTerceros_40(cfdi40, IdgMaestra);
    paso = 12;
    /**
     * Aqui pondremos el load de eClient, eSuplier, y eEmployee solo si estas opciones estan habilitadas.  **/
    String tipoFactura40 = data.Tables["gMaestra"].Rows[data.Tables["gMaestra"].Rows.Count - 1]["Origen"].ToString();

    // The invoice origin is taken from the last gMaestra row at this point. Each optional catalog
    // load (clients, suppliers, employees, products and their links) runs only when its
    // LoaderSettings flag is set.
    if (LoaderSettings.Clients) Load_eClient_40(cfdi40, tipoFactura40);
    if (LoaderSettings.Suppliers) Load_eSupplier_40(cfdi40, tipoFactura40);
    // Employee and employee-concept loads also receive dataSetXml, unlike the other catalog loads.
    if (LoaderSettings.Employees) Load_eEmployee_40(dataSetXml, cfdi40, tipoFactura40);
    if (LoaderSettings.Products) Load_eProduct_40(cfdi40, tipoFactura40);
    if (LoaderSettings.ProductSuppliers) Load_eProductSupplier_40(cfdi40, tipoFactura40);
    if (LoaderSettings.ProductEmployees) Load_eEmployeeConcept_40(dataSetXml, cfdi40, tipoFactura40);

   }
   catch (Exception e)
   {
    // Undoes the rows of this invoice using the ids and paso reached so far. This runs before the
    // exception is rethrown, so the caller never sees a half-loaded invoice from a failed step.
    RemoveRowTablesBulk(IdgMaestra, IdComprobante, paso, false); // en caso de que marque error, removemos los datos cargados
    // The method name is prefixed to the message, so nested failures read as a chain such as
    // "Load_gMaestra_40All: LoadImpuestos40: ...".
    throw new Exception("Load_gMaestra_40All: " + e.Message);
   }  // ---- Catch: Error al cargar los datos
  }

  private void LoadImpuestos40(CFDlibSerializer.Entities.Cfd40.Comprobante cfdi40, int IdMaestra)
  {
   try
   {
    // Transferred taxes are loaded before withheld taxes. A failure in either one is rethrown with
    // this method's name as a prefix.
    Load_ImpuestosTraslados_40(cfdi40, IdMaestra);
    Load_ImpuestosRetenciones_40(cfdi40, IdMaestra);
   }
   catch (Exception e)
   {
    throw new Exception("LoadImpuestos40: " + e.Message);
   }
  }

  /// <summary>
  /// Metodo para llenar las entidades ComplementosPagosTotales, ComplementosPagosPagos, ComplementosPagosDoctoRealcionado,
  /// ComplementosPagosTraslado y ComplementosPagosRetencion, para version 2.0 del complemento pagos
  /// </summary>
  /// <param name="Comprobante40"></param>
  /// <param name="IdgMaestra"></param>
  /// <param name="IdComprobante"></param>
  private void Load_ComplementosPagos40(CFDlibSerializer.Entities.Cfd40.Comprobante Comprobante40, int IdgMaestra, int IdComprobante)
  {
   try
   {
    // Complements arrive as raw XmlElement nodes in Any. Nothing is loaded when Any is null or
    // empty.
    if (Comprobante40.Complemento.Any != null)
    {//Si Complemento no esta vacio
     if (Comprobante40.Complemento.Any.Length != 0)
     {
      string prefijo = "";
      string solo_pagos20 = "pago20";

      foreach (XmlElement elemento in Comprobante40.Complemento.Any)
      {
       // The namespace prefix of each complement element decides whether it is handled as a
       // payment complement.
       prefijo = elemento.Prefix; // el prefijo del atributo de la etiqueta (pago20, nomina12 etc)
       // This is a substring test on the literal "pago20". Prefix "pago20" passes, and so does an
       // element with no prefix, because every string contains the empty string.
       if (solo_pagos20.Contains(prefijo))
       {
        // The colon is appended once here, so every later tag comparison uses a qualified name
        // such as "pago20:Pago".
        if (prefijo != "") { prefijo += ":"; }
        else { prefijo = ""; }

        // GetElementsByTagName searches all descendants by qualified name, so Totales is found at
        // any depth under the complement.
        XmlNodeList nTotales = elemento.GetElementsByTagName(prefijo + "Totales");
        if (nTotales.Count == 0) nTotales = elemento.GetElementsByTagName(prefijo + "Totales"); //Se incluyo por compatibilidad  

        //############################# Para Totales
        int IdOperacion = IdgMaestra;
        // These are working copies that InsertGenericDOC may change through ref, without altering
        // the method's own arguments.
        int IdComprobante2 = IdComprobante;

        // Counts Pago nodes within this complement element. It starts at 0 for each element, so
        // only the first Pago of each element takes the branch that writes to the master row.
        short numOperacion1 = (short)0; //Variable para controlar cuando existe mas de un registro final en la entidad ComplementosPagosPago
        foreach (XmlNode invoice in nTotales)
        {
         // The count is read before incrementing, so the key is count + 1, the same rule the other
         // tables use.
         int _CVE_ENC10 = data.Tables["ComplementosPagosTotales"].Rows.Count;

         DataRow rowTotales = data.Tables["ComplementosPagosTotales"].NewRow();
         rowTotales["CVE_ENC"] = _CVE_ENC10 + 1;
         rowTotales["CVE_BLOQ"] = DBNull.Value;
         rowTotales["NUM_DOC"] = _CVE_ENC10 + 1;
         rowTotales["FHA_ALTA"] = DateTime.Now;
         rowTotales["FHA_CAMBIO"] = DBNull.Value;
         rowTotales["USUARIO"] = LoaderSettings.User;
         rowTotales["ULTIMOUSR"] = DBNull.Value;
         rowTotales["ACTUALIZADO"] = DBNull.Value;
         rowTotales["NUMDOCPADRE"] = 0;
         rowTotales["BLQPADRE"] = 0;
         rowTotales["CONT_ENC"] = 1;
         // Totales rows link to the master id as it stands before any Pago is processed.
         rowTotales["OperacionId"] = IdOperacion;

         foreach (XmlAttribute valores in invoice.Attributes)
         {
          // Attribute names are matched case-insensitively. Unknown attributes are ignored, and
          // absent ones leave the column at its default.
          switch (valores.Name.ToLower())
          {
           case "totalretencionesiva":
            rowTotales["TotalRetencionesIVA"] = valores.Value;
            break;
           case "totalretencionesisr":
            rowTotales["TotalRetencionesISR"] = valores.Value;
            break;
           case "totalretencionesieps":
            rowTotales["TotalRetencionesIEPS"] = valores.Value;
            break;
           case "totaltrasladosbaseiva16":
            rowTotales["TotalTrasladosBaseIVA16"] = valores.Value;
            break;
           case "totaltrasladosimpuestoiva16":
            rowTotales["TotalTrasladosImpuestoIVA16"] = valores.Value;
            break;
           case "totaltrasladosbaseiva8":
            rowTotales["TotalTrasladosBaseIVA8"] = valores.Value;
            break;
           case "totaltrasladosimpuestoiva8":
            rowTotales["TotalTrasladosImpuestoIVA8"] = valores.Value;
            break;
           case "totaltrasladosbaseiva0":
            rowTotales["TotalTrasladosBaseIVA0"] = valores.Value;
            break;
           case "totaltrasladosimpuestoiva0":
            rowTotales["TotalTrasladosImpuestoIVA0"] = valores.Value;
            break;
           case "totaltrasladosbaseivaexento":
            rowTotales["TotalTrasladosBaseIVAExento"] = valores.Value;
            break;
           case "montototalpagos":
            rowTotales["MontoTotalPagos"] = valores.Value;
            break;
           default:
            break;
          }
         }

         rowTotales.Table.Rows.Add(rowTotales);
        }

        //############################# Fin Totales


        //############################# Para Pago
        XmlNodeList nPago = elemento.GetElementsByTagName(prefijo + "Pago");
        if (nPago.Count == 0) nPago = elemento.GetElementsByTagName(prefijo + "Pago"); //Se incluyo por compatibilidad

        // The master UUID is read once per complement. It is used to build the identifiers of
        // extra payment records.
        String UUIDMaestra = data.Tables["gMaestra"].Rows[IdgMaestra - 1]["UUID"].ToString();

        //Para Pago
        foreach (XmlNode invoice in nPago)
        {
         // This Pago key is kept for the whole iteration, because the DoctoRelacionado rows and
         // payment-level tax rows below use it as their parent.
         int _CVE_ENC9 = data.Tables["ComplementosPagosPago"].Rows.Count + 1;

         DataRow rowPago = data.Tables["ComplementosPagosPago"].NewRow();
         rowPago["CVE_ENC"] = _CVE_ENC9;
         rowPago["CVE_BLOQ"] = DBNull.Value;
         rowPago["NUM_DOC"] = _CVE_ENC9;
         rowPago["FHA_ALTA"] = DateTime.Now;
         rowPago["FHA_CAMBIO"] = DBNull.Value;
         rowPago["USUARIO"] = LoaderSettings.User;
         rowPago["ULTIMOUSR"] = DBNull.Value;
         rowPago["ACTUALIZADO"] = DBNull.Value;
         rowPago["NUMDOCPADRE"] = 0;
         rowPago["BLQPADRE"] = 0;
         rowPago["CONT_ENC"] = 1;
         // Every row loaded here is tagged as payment complement version 2.0, whatever the XML
         // says.
         rowPago["Version"] = "2.0";

         foreach (XmlAttribute valores in invoice.Attributes)
         {
          switch (valores.Name.ToLower())
          {
           case "fechapago":
            rowPago["FechaPago"] = valores.Value;
            break;
           case "formadepagop":
            rowPago["FormaDePagoP"] = valores.Value;
            break;
           case "monedap":
            rowPago["MonedaP"] = valores.Value;
            break;
           case "tipocambiop":
            rowPago["TipoCambioP"] = valores.Value;
            break;
           case "monto":
            rowPago["Monto"] = valores.Value;
            break;
           case "numoperacion":
            rowPago["NumOperacion"] = valores.Value;
            break;
           case "rfcemisorctaord":
            rowPago["RfcEmisorCtaOrd"] = valores.Value;
            break;
           case "nombancoordext":
            rowPago["NomBancoOrdExt"] = valores.Value;
            break;
           case "ctaordenante":
            rowPago["CtaOrdenante"] = valores.Value;
            break;
           case "rfcemisorctaben":
            rowPago["RfcEmisorCtaBen"] = valores.Value;
            break;
           case "ctabeneficiario":
            rowPago["CtaBeneficiario"] = valores.Value;
            break;
           case "tipocadpago":
            rowPago["TipoCadPago"] = valores.Value;
            break;
           case "certpago":
            rowPago["CertPago"] = valores.Value;
            break;
           case "cadpago":
            rowPago["CadPago"] = valores.Value;
            break;
           case "sellopago":
            rowPago["SelloPago"] = valores.Value;
            break;
           default:
            break;
          }
         }

         //Para el llenado del g_maestra
         if (numOperacion1 == 0)
         {
          // The first Pago copies its date and amount onto the last gMaestra row, which is taken
          // to be the master of this invoice.
          data.Tables["gMaestra"].Rows[data.Tables["gMaestra"].Rows.Count - 1]["FechaPago"] = rowPago["FechaPago"];
          data.Tables["gMaestra"].Rows[data.Tables["gMaestra"].Rows.Count - 1]["MontoPago"] = rowPago["Monto"];
         }
         else //Codigo para una transaccion con multiples entradas
         {
          // Later Pago nodes need FechaPago and Monto values that convert to DateTime and decimal.
          // Otherwise the conversion throws and the whole payment load is aborted.
          DateTime _FechaPago = Convert.ToDateTime(rowPago["FechaPago"]);
          decimal _Monto = Convert.ToDecimal(rowPago["Monto"]);
          // The extra record is named after the master UUID and the Pago position. The second Pago
          // gets "<UUID>-1" and the third "<UUID>-2".
          string _CFDIRelacionado = string.Format("{0}-{1}", UUIDMaestra, numOperacion1);

          // IdOperacion and IdComprobante2 are passed by ref, so the call can point this and any
          // later Pago at a different operation id.
          InsertGenericDOC(ref IdOperacion, ref IdComprobante2, UUIDMaestra, _CFDIRelacionado, false, 0, 0, 0, "", "",
                true, _FechaPago, _Monto, "2.0", "", "");
         }

         // OperacionId is assigned only after the branch above, so the row picks up any id that
         // InsertGenericDOC produced.
         rowPago["OperacionId"] = IdOperacion;

         rowPago.Table.Rows.Add(rowPago);

         //Llenado de la entidad ComplementosPagosDoctoRealcionado
         foreach (XmlNode CloneNode in invoice.ChildNodes)
         {

          // Only direct children of this Pago are checked. A node is either a DoctoRelacionado or,
          // further below, an ImpuestosP block.
          if (CloneNode.Name == prefijo + "DoctoRelacionado")
          {
           int _CVE_ENC7 = data.Tables["ComplementosPagosDoctoRelacionado"].Rows.Count + 1;

           DataRow row_pagos = data.Tables["ComplementosPagosDoctoRelacionado"].NewRow();
           row_pagos["CVE_ENC"] = _CVE_ENC7;
           row_pagos["CVE_BLOQ"] = DBNull.Value;
           row_pagos["NUM_DOC"] = _CVE_ENC7;
           row_pagos["FHA_ALTA"] = DateTime.Now;
           row_pagos["FHA_CAMBIO"] = DBNull.Value;
           row_pagos["USUARIO"] = LoaderSettings.User;
           row_pagos["ULTIMOUSR"] = DBNull.Value;
           row_pagos["ACTUALIZADO"] = DBNull.Value;
           row_pagos["NUMDOCPADRE"] = 0;
           row_pagos["BLQPADRE"] = 0;
           row_pagos["CONT_ENC"] = 1;
           // A DoctoRelacionado row's OperacionId holds the CVE_ENC of its Pago row, not the
           // master id.
           row_pagos["OperacionId"] = _CVE_ENC9;

           foreach (XmlAttribute valores in CloneNode.Attributes)
           {
            switch (valores.Name.ToLower())
            {
             case "iddocumento":
              // IdDocumento is the only value trimmed. Surrounding spaces would otherwise break
              // matching against invoice UUIDs.
              row_pagos["IdDocumento"] = valores.Value.Trim();
              break;
             case "serie":
              row_pagos["Serie"] = valores.Value;
              break;
             case "folio":
              row_pagos["Folio"] = valores.Value;
              break;
             case "monedadr":
              row_pagos["MonedaDR"] = valores.Value;
              break;
             case "equivalenciadr":
              // The 4.0 EquivalenciaDR attribute is stored in the TipoCambioDR column.
              row_pagos["TipoCambioDR"] = valores.Value;
              break;
             case "numparcialidad":
              row_pagos["NumParcialidad"] = valores.Value;
              break;
             case "impsaldoant":
              row_pagos["ImpSaldoAnt"] = valores.Value;
              break;
             case "imppagado":
              row_pagos["ImpPagado"] = valores.Value;
              break;
             case "impsaldoinsoluto":
              row_pagos["ImpSaldoInsoluto"] = valores.Value;
              break;
             case "objetoimpdr":
              row_pagos["ObjetoImpDR"] = valores.Value;
              break;
             default:
              break;
            }
           }

           //Llenado de los IMPUESTOS de los DoctoRelacionado
           #region Llenado de Impuestos de DoctoRelacionado

           row_pagos.Table.Rows.Add(row_pagos);

           #region --- Inicio de la busqueda de Impuestos bajo DOCTORELACIONADO ---
           foreach (XmlNode CloneNode2 in CloneNode.ChildNodes)
           {
            // Document-level taxes sit under ImpuestosDR. Its RetencionesDR and TrasladosDR
            // children are handled in the same pass over its child nodes.
            if (CloneNode2.Name == prefijo + "ImpuestosDR")
            {
             if (CloneNode2.HasChildNodes)
             {
              foreach (XmlNode CloneNode3 in CloneNode2.ChildNodes)
              {

               #region REtenciones

               if (CloneNode3.Name == prefijo + "RetencionesDR")
               {

                if (CloneNode3.HasChildNodes)
                {
                 // Every child of RetencionesDR becomes a retention row. The element name is not
                 // checked here.
                 foreach (XmlNode CloneNode4 in CloneNode3.ChildNodes)
                 {
                  int _CVE_ENC1 = data.Tables["ComplementosPagosRetencion"].Rows.Count;

                  DataRow rowRetenciones = data.Tables["ComplementosPagosRetencion"].NewRow();
                  rowRetenciones["CVE_ENC"] = _CVE_ENC1 + 1;
                  rowRetenciones["CVE_BLOQ"] = DBNull.Value;
                  rowRetenciones["NUM_DOC"] = _CVE_ENC1 + 1;
                  rowRetenciones["FHA_ALTA"] = DateTime.Now;
                  rowRetenciones["FHA_CAMBIO"] = DBNull.Value;
                  rowRetenciones["USUARIO"] = LoaderSettings.User;
                  rowRetenciones["ULTIMOUSR"] = DBNull.Value;
                  rowRetenciones["ACTUALIZADO"] = DBNull.Value;
                  rowRetenciones["NUMDOCPADRE"] = 0;
                  rowRetenciones["BLQPADRE"] = 0;
                  rowRetenciones["CONT_ENC"] = 1;
                  // Document-level rows point to the DoctoRelacionado key and are flagged "DR".
                  // Payment-level rows in the same table point to the Pago key and are flagged
                  // "P", so readers must check the flag to know which table OperacionId refers to.
                  rowRetenciones["OperacionId"] = _CVE_ENC7;
                  rowRetenciones["Retencion"] = "DR";

                  foreach (XmlAttribute attValues in CloneNode4.Attributes)
                  {
                   switch (attValues.Name.ToLower())
                   {
                    case "basedr":
                     rowRetenciones["Base"] = attValues.Value;
                     break;
                    case "impuestodr":
                     // At document level the tax code is stored exactly as written in the XML.
                     // Payment-level rows below translate it to a name.
                     rowRetenciones["Impuesto"] = attValues.Value;
                     break;
                    case "tipofactordr":
                     rowRetenciones["TipoFactor"] = attValues.Value;
                     break;
                    case "tasaocuotadr":
                     rowRetenciones["TasaOCuota"] = attValues.Value;
                     break;
                    case "importedr":
                     rowRetenciones["Importe"] = attValues.Value;
                     break;
                    default:
                     break;
                   }
                  }

                  rowRetenciones.Table.Rows.Add(rowRetenciones);
                 }
                }
               }
               #endregion

               #region  Traslados
               if (CloneNode3.Name == prefijo + "TrasladosDR")
               {
                if (CloneNode3.HasChildNodes)
                {
                 foreach (XmlNode CloneNode4 in CloneNode3.ChildNodes)
                 {
                  int _CVE_ENC2 = data.Tables["ComplementosPagosTraslado"].Rows.Count;

                  DataRow rowTraslados = data.Tables["ComplementosPagosTraslado"].NewRow();
                  rowTraslados["CVE_ENC"] = _CVE_ENC2 + 1;
                  rowTraslados["CVE_BLOQ"] = DBNull.Value;
                  rowTraslados["NUM_DOC"] = _CVE_ENC2 + 1;
                  rowTraslados["FHA_ALTA"] = DateTime.Now;
                  rowTraslados["FHA_CAMBIO"] = DBNull.Value;
                  rowTraslados["USUARIO"] = LoaderSettings.User;
                  rowTraslados["ULTIMOUSR"] = DBNull.Value;
                  rowTraslados["ACTUALIZADO"] = DBNull.Value;
                  rowTraslados["NUMDOCPADRE"] = 0;
                  rowTraslados["BLQPADRE"] = 0;
                  rowTraslados["CONT_ENC"] = 1;
                  // Transfer rows follow the same linking rule as retentions: the DoctoRelacionado
                  // key, with the flag "DR".
                  rowTraslados["OperacionId"] = _CVE_ENC7;
                  rowTraslados["Traslado"] = "DR";

                  foreach (XmlAttribute attValues in CloneNode4.Attributes)
                  {
                   switch (attValues.Name.ToLower())
                   {
                    case "basedr":
                     rowTraslados["Base"] = attValues.Value;
                     break;
                    case "impuestodr":
                     rowTraslados["Impuesto"] = attValues.Value;
                     break;
                    case "tipofactordr":
                     rowTraslados["TipoFactor"] = attValues.Value;
                     break;
                    case "tasaocuotadr":
                     rowTraslados["TasaOCuota"] = attValues.Value;
                     break;
                    case "importedr":
                     rowTraslados["Importe"] = attValues.Value;
                     break;
                    default:
                     break;
                   }
                  }

                  rowTraslados.Table.Rows.Add(rowTraslados);
                 }
                }
               }
               #endregion

              }
             }
            }
           }
           #endregion -- Fin de la busqueda de impuestos bajo DOCTO RELACIONADO ---
           #endregion

          }

          #region Llenado de Impuestos despues de DoctoRelacionado

          #region  Llenado de la entidad ComplementosPagosRetencion

          //Llenado de la entidad ComplementosPagosRetencion
          if (CloneNode.Name == prefijo + "ImpuestosP")
          {
           // ImpuestosP is a sibling of the DoctoRelacionado nodes under Pago, so it is detected
           // in the same child loop. Its rows belong to the Pago.
           if (CloneNode.HasChildNodes)
           {
            foreach (XmlNode CloneNode2 in CloneNode.ChildNodes)
            {

             #region  -- Retenciones --

             if (CloneNode2.Name == prefijo + "RetencionesP")
             {
              if (CloneNode2.HasChildNodes)
              {
               // Every child of RetencionesP becomes a row. Only the tax code and the amount are
               // read.
               foreach (XmlNode CloneNode3 in CloneNode2.ChildNodes)
               {
                int _CVE_ENC1 = data.Tables["ComplementosPagosRetencion"].Rows.Count;

                DataRow rowRetenciones = data.Tables["ComplementosPagosRetencion"].NewRow();
                rowRetenciones["CVE_ENC"] = _CVE_ENC1 + 1;
                rowRetenciones["CVE_BLOQ"] = DBNull.Value;
                rowRetenciones["NUM_DOC"] = _CVE_ENC1 + 1;
                rowRetenciones["FHA_ALTA"] = DateTime.Now;
                rowRetenciones["FHA_CAMBIO"] = DBNull.Value;
                rowRetenciones["USUARIO"] = LoaderSettings.User;
                rowRetenciones["ULTIMOUSR"] = DBNull.Value;
                rowRetenciones["ACTUALIZADO"] = DBNull.Value;
                rowRetenciones["NUMDOCPADRE"] = 0;
                rowRetenciones["BLQPADRE"] = 0;
                rowRetenciones["CONT_ENC"] = 1;
                // These rows link to the Pago key and are flagged "P".
                rowRetenciones["OperacionId"] = _CVE_ENC9;
                rowRetenciones["Retencion"] = "P";

                foreach (XmlAttribute attValues in CloneNode3.Attributes)
                {
                 switch (attValues.Name.ToLower())
                 {
                  case "impuestop":
                   // Codes 001, 002 and 003 become ISR, IVA and IEPS. Any other code leaves
                   // Impuesto empty while the row is still added.
                   switch (attValues.Value)
                   {
                    case "001":
                     rowRetenciones["Impuesto"] = "ISR";
                     break;
                    case "002":
                     rowRetenciones["Impuesto"] = "IVA";
                     break;
                    case "003":
                     rowRetenciones["Impuesto"] = "IEPS";
                     break;
                    default:
                     break;
                   }
                   break;
                  case "importep":
                   rowRetenciones["Importe"] = attValues.Value;
                   break;
                  default:
                   break;
                 }
                }

                rowRetenciones.Table.Rows.Add(rowRetenciones);

               }
              }
             }
             #endregion -- Fin de Retenciones --

             #region Llenado de la entidad ComplementosPagosTraslado
             if (CloneNode2.Name == prefijo + "TrasladosP")
             {
              if (CloneNode2.HasChildNodes)
              {
               foreach (XmlNode CloneNode3 in CloneNode2.ChildNodes)
               {

                // Unlike the retention loop, only children named TrasladoP are loaded here.
                if (CloneNode3.Name == prefijo + "TrasladoP")
                {
                 int _CVE_ENC2 = data.Tables["ComplementosPagosTraslado"].Rows.Count;

                 DataRow rowTraslados = data.Tables["ComplementosPagosTraslado"].NewRow();
                 rowTraslados["CVE_ENC"] = _CVE_ENC2 + 1;
                 rowTraslados["CVE_BLOQ"] = DBNull.Value;
                 rowTraslados["NUM_DOC"] = _CVE_ENC2 + 1;
                 rowTraslados["FHA_ALTA"] = DateTime.Now;
                 rowTraslados["FHA_CAMBIO"] = DBNull.Value;
                 rowTraslados["USUARIO"] = LoaderSettings.User;
                 rowTraslados["ULTIMOUSR"] = DBNull.Value;
                 rowTraslados["ACTUALIZADO"] = DBNull.Value;
                 rowTraslados["NUMDOCPADRE"] = 0;
                 rowTraslados["BLQPADRE"] = 0;
                 rowTraslados["CONT_ENC"] = 1;
                 rowTraslados["OperacionId"] = _CVE_ENC9;
                 rowTraslados["Traslado"] = "P";

                 foreach (XmlAttribute attValues in CloneNode3.Attributes)
                 {
                  switch (attValues.Name.ToLower())
                  {
                   case "impuestop":
                    switch (attValues.Value)
                    {
                     case "001":
                      rowTraslados["Impuesto"] = "ISR";
                      break;
                     case "002":
                      rowTraslados["Impuesto"] = "IVA";
                      break;
                     case "003":
                      rowTraslados["Impuesto"] = "IEPS";
                      break;
                     default:
                      break;
                    }
                    break;
                   case "importep":
                    rowTraslados["Importe"] = attValues.Value;
                    break;
                   case "tipofactorp":
                    rowTraslados["TipoFactor"] = attValues.Value;
                    break;
                   case "tasaocuotap":
                    rowTraslados["TasaOCuota"] = attValues.Value;
                    break;
                   case "basep":
                    rowTraslados["Base"] = attValues.Value;
                    break;
                   default:
                    break;
                  }
                 }

                 rowTraslados.Table.Rows.Add(rowTraslados);

                }

               }
              }
             }
             #endregion
            }
           }
          }
          #endregion
          #endregion

         } //FOR para DoctoRelacionado

         // The counter advances after each Pago and its children are fully loaded, so the next
         // Pago takes the extra-record branch.
         numOperacion1++; //COntador para agregar mas de 1 registro en ComplementosPagos
        }
        //############################# Fin de Pagos

       }//If de solopago20

      } //For de nodos
     }  //Do compelemnto tiene elementos
    } //If Complemento no es vacio

   }
   catch (Exception e)
   {
    // Rethrows with the original message only. The outer loader adds its own prefix.
    throw new Exception(e.Message);
   } //End Exception2
  } // End Load_ComplementosPagos40
 } // End loaderDataSet
} // end namespace
