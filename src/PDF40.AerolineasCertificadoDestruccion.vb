' Builds the PDF sections for two CFDI 4.0 complements, airline charges and a vehicle destruction
' certificate, as iTextSharp tables inside the partial PDF40 class. Each function reads the
' complement from the comprobante it is given, fills one or more two-column sub-tables of
' label/value cells, and adds each sub-table as a single cell of an outer table, which it returns
' to the caller. Both functions share the class's Lang, DecimalDigits and CurrencySymbol settings
' and the PDFLayout label styles, so changes to those settings affect both sections. Neither
' function depends on the other or on any call order.
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Imports CALNOFEN.ComprobanteSACFDI
Imports CALNOFEN.DescargaDesk.CFDI3_3.Reglas

Partial Public Class PDF40

#Region "Colores"
#End Region

#Region "Complemento Aerolineas"
	''' <summary>
	''' Reads c.Complemento.Aerolineas without a null check, so the caller must only call this when
	''' the comprobante carries that complement, or a NullReferenceException is thrown.
	''' </summary>
	Private Function GetPdfAerolineas(c As CFDI4_0.Comprobante40) As PdfPTable
		' One border setting controls both the title cells and the label/value cells, except the
		' Total row, which passes 0 explicitly.
		Dim Borders As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, PDF40.ALLBORDERS, NOBORDERS)

		' The outer table is only a container; the TUA table and the optional charges table are
		' stacked in it as single cells, in that order.
		Dim ptbAerolineas As PdfPTable = NewPdfTable(572, Nothing, 0, 0, False)
		With ptbAerolineas

			' The column widths 50 and 522 add up to the 572 total width, giving a narrow label
			' column and a wide value column.
			Dim ptbTua As PdfPTable = NewPdfTable(572, {50, 522}, 0, 0, False)
			With ptbTua
				' The title passes the table's column count where every other cell passes 1.
				' iTextSharp only renders complete rows, so every cell added after the title must
				' come in label/value pairs.
				.AddCell(TextCell(IIf(Lang = LangSel.SPA, "AEROLÍNEAS", "AIRLINES"), 1, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

				.AddCell(TextCell("TUA", 0, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
				' TUA is formatted with the same digit count and currency symbol as the charge
				' amounts, so all money values in this section look the same.
				.AddCell(TextCell(Dec2Str(c.Complemento.Aerolineas.TUA, DecimalDigits, CurrencySymbol, False), 0, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
			End With
			.AddCell(ptbTua)

			' The three nested checks cover a missing OtrosCargos node, a missing list, and an
			' empty list. In any of these cases the whole charges table is left out rather than
			' showing a header with no rows.
			If Not c.Complemento.Aerolineas.OtrosCargos Is Nothing Then
				If Not c.Complemento.Aerolineas.OtrosCargos.ListaCargos Is Nothing Then
					If c.Complemento.Aerolineas.OtrosCargos.ListaCargos.Count > 0 Then
						' The two equal 286-wide columns hold code and amount; its third argument
						' is 7, where the first sub-table passes 0.
						Dim ptbOtrosCargos As PdfPTable = NewPdfTable(572, {286, 286}, 7, 0, False)
						With ptbOtrosCargos
							.AddCell(TextCell(IIf(Lang = LangSel.SPA, "OTROS CARGOS", "OTHER LOADS"), 1, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
							.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Código Cargo", "Load Code"), 0, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
							.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe", "Amount"), 2, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
							' Each charge adds exactly two cells, so the rows stay aligned
							' whatever the list length. For example, three charges produce the
							' title, the header pair, three pairs and the Total pair.
							For Each dt As Cargo In c.Complemento.Aerolineas.OtrosCargos.ListaCargos
								.AddCell(TextCell(dt.CodigoCargo, 0, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
								.AddCell(TextCell(Dec2Str(dt.Importe, DecimalDigits, CurrencySymbol, False), 2, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
							Next
							' The Total row uses fixed black, white and gray and a border value of
							' 0 instead of the PDFLayout styles, so layout settings do not change
							' its look.
							.AddCell(TextCell("Total", 0, 7, iTextSharp.text.Font.BOLD, PDF40.BLACK, PDF40.WHITE, 0, 1, PDF40.GRAY, 2, 0, 2, 2, 1))
							' The total is printed from TotalCargos as stored in the complement
							' and is not summed from the listed amounts, so a mismatch in the
							' source data shows as-is.
							.AddCell(TextCell(Dec2Str(c.Complemento.Aerolineas.OtrosCargos.TotalCargos, DecimalDigits, CurrencySymbol, False), 2, 7, iTextSharp.text.Font.NORMAL, PDF40.BLACK, PDF40.WHITE, 0, 1, PDF40.GRAY, 2, 0, 2, 2, 1))
						End With
						' The charges table is added only inside the innermost check, so the
						' returned table holds either one sub-table or two.
						.AddCell(ptbOtrosCargos)
					End If
				End If
			End If

		End With
		' The returned table is always at least the TUA block, since it is added before any
		' condition is checked.
		Return ptbAerolineas
	End Function
#End Region

#Region "Complemento Certificado de Destrucción"
	''' <summary>
	''' Reads c.Complemento.CertificadoDestruccion without a null check, so it must only be called
	''' when that complement is present. The Serie and NumFolDesVeh rows are always drawn; the
	''' vehicle and customs tables appear only when their nodes exist.
	''' </summary>
	Private Function GetPdfCertificadoDestruccion(c As CFDI4_0.Comprobante40) As PdfPTable
		Dim Borders As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, PDF40.ALLBORDERS, NOBORDERS)

		' Outer container; the general info table goes in first, then the optional vehicle and
		' customs tables, each as one cell.
		Dim ptbCD As PdfPTable = NewPdfTable(572, Nothing, 0, 0, False)
		With ptbCD
			Dim ptbCDInfo As PdfPTable = NewPdfTable(572, {100, 472}, 0, 0, False)
			With ptbCDInfo
				.AddCell(TextCell(IIf(Lang = LangSel.SPA, "CERTIFICADO DE DESTRUCCIÓN", "DESTRUCTION CERTIFICATE"), 1, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
				' CStr2 with an empty default gives a string to work on even when Serie has no
				' value, so the EndsWith call below has something to test.
				Dim Serie As String = Utilities.CStr2(c.Complemento.CertificadoDestruccion.Serie, "")
				' The lookup key is normalised to end in a period; a Serie of "A" is looked up as
				' "A." while "A." is left unchanged.
				If Not Serie.EndsWith(".") Then Serie &= "."
				Dim TipoSerie As DBCatalogos.c_TipoSerie = Nothing
				' The catalogue lookup uses the normalised key, but the cell below shows the raw
				' Serie value, so the added period is never printed.
				TipoSerie = DBCatalogos.GetTipoSerie(Serie)
				' When the lookup yields Nothing, the description is empty and the cell reads as
				' the Serie followed by " - " with nothing after it.
				Dim tSerie As String = If(TipoSerie Is Nothing, "", TipoSerie.Descripcion)
				.AddCell(TextCell("Serie", 0, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
				' The raw Serie is used here, not the normalised local variable, so the printed
				' text matches the XML value exactly.
				.AddCell(TextCell(c.Complemento.CertificadoDestruccion.Serie & " - " & tSerie, 0, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

				.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Núm. Fol. Des. Veh.", "No. Fol. Des. Veh."), 0, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
				.AddCell(TextCell(c.Complemento.CertificadoDestruccion.NumFolDesVeh, 0, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
			End With
			.AddCell(ptbCDInfo)

			' The vehicle table exists only when VehiculoDestruido is present; without it the
			' certificate shows only the general info block.
			If Not c.Complemento.CertificadoDestruccion.VehiculoDestruido Is Nothing Then
				Dim ptbCDVeh As PdfPTable = NewPdfTable(572, {100, 472}, 7, 0, False)
				With ptbCDVeh
					.AddCell(TextCell(IIf(Lang = LangSel.SPA, "VEHÍCULO DESTRUIDO", "DESTROYED VEHICLE"), 1, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

					.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Marca", "Brand"), 0, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
					.AddCell(TextCell(c.Complemento.CertificadoDestruccion.VehiculoDestruido.Marca, 0, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
					.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo o Clase", "Type or Class"), 0, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
					.AddCell(TextCell(c.Complemento.CertificadoDestruccion.VehiculoDestruido.TipooClase, 0, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
					.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Año", "Year"), 0, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
					.AddCell(TextCell(c.Complemento.CertificadoDestruccion.VehiculoDestruido.Año, 0, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
					' Modelo, NIV, NumSerie and NumMotor are optional: each adds its label and
					' value together only when the value is non-empty, which keeps the two-column
					' rows complete.
					If Utilities.CStr2(c.Complemento.CertificadoDestruccion.VehiculoDestruido.Modelo, "") <> "" Then
						.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Modelo", "Model"), 0, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
						.AddCell(TextCell(c.Complemento.CertificadoDestruccion.VehiculoDestruido.Modelo, 0, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
					End If
					If Utilities.CStr2(c.Complemento.CertificadoDestruccion.VehiculoDestruido.NIV, "") <> "" Then
						.AddCell(TextCell(IIf(Lang = LangSel.SPA, "NIV", "NIV"), 0, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
						.AddCell(TextCell(c.Complemento.CertificadoDestruccion.VehiculoDestruido.NIV, 0, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
					End If
					If Utilities.CStr2(c.Complemento.CertificadoDestruccion.VehiculoDestruido.NumSerie, "") <> "" Then
						.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Núm. Serie", "Serial No."), 0, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
						.AddCell(TextCell(c.Complemento.CertificadoDestruccion.VehiculoDestruido.NumSerie, 0, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
					End If
					' NumPlacas, like Marca, TipooClase, Año and NumFolTarjCir, is always drawn,
					' even when its value is empty.
					.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Núm. Placas", "Plates No."), 0, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
					.AddCell(TextCell(c.Complemento.CertificadoDestruccion.VehiculoDestruido.NumPlacas, 0, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
					If Utilities.CStr2(c.Complemento.CertificadoDestruccion.VehiculoDestruido.NumMotor, "") <> "" Then
						.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Núm. Motor", "Motor No."), 0, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
						.AddCell(TextCell(c.Complemento.CertificadoDestruccion.VehiculoDestruido.NumMotor, 0, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
					End If
					.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Núm. Fol. Tarj. Cir.", "Fol. Cir. Card No."), 0, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
					.AddCell(TextCell(c.Complemento.CertificadoDestruccion.VehiculoDestruido.NumFolTarjCir, 0, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
				End With
				.AddCell(ptbCDVeh)
			End If

			' The customs table follows the vehicle table, or the info table if there is no
			' vehicle. It is drawn only when InformacionAduanera is present, and then its three
			' pairs are always added.
			If Not c.Complemento.CertificadoDestruccion.InformacionAduanera Is Nothing Then
				Dim ptbCDInfAdu As PdfPTable = NewPdfTable(572, {100, 472}, 7, 0, False)
				With ptbCDInfAdu
					.AddCell(TextCell(IIf(Lang = LangSel.SPA, "INFORMACIÓN ADUANERA", "CUSTOMS INFORMATION"), 1, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

					.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Núm. Ped. Imp.", "No. Ped. Imp."), 0, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
					.AddCell(TextCell(c.Complemento.CertificadoDestruccion.InformacionAduanera.NumPedImp, 0, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
					.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha", "Date"), 0, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
					' Fecha is passed to TextCell as stored, with no date formatting, unlike the
					' money values in the airline section, which go through Dec2Str.
					.AddCell(TextCell(c.Complemento.CertificadoDestruccion.InformacionAduanera.Fecha, 0, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
					.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Aduana", "Customs"), 0, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
					.AddCell(TextCell(c.Complemento.CertificadoDestruccion.InformacionAduanera.Aduana, 0, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
				End With
				.AddCell(ptbCDInfAdu)
			End If

		End With
		' The returned table always holds the info block first, plus zero, one or two optional
		' blocks in a fixed order.
		Return ptbCD
	End Function
#End Region
End Class
