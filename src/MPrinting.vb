' Builds GDTACommon print masks from the printing formats attached to each ticket price group of a
' product and to its linked tickets, once for the sale type and once for the reservation type.
' PublishPrintMask drives the work. It flags a single deposit product, looks up formats and
' records media ids and mask ids on the catalog, price groups and linked tickets. It then either
' builds a new mask through PublishTextField, PublishLTextField and PublishImageField, or, when
' the shared PrintMasks list already holds that id, only refreshes attribute names through
' SetPrintValue. Text fields are turned into fixed text, placeholders or attribute names by
' MapTextField, MapLTextField and TranslateTextFieldEnum, then placed by TranslateTextProperties
' using GetPrintingArea, PrintingArea and the Transformations mappings. Attribute names collected
' on the way are resolved later by GetAttributeValue, and MovePrintingAttributes copies
' linked-ticket attributes onto matching price groups.
Imports System.Drawing
Imports GBasic
Imports GData
Imports GDta

Module MPrinting

    ''' <summary>
    ''' Factor applied to a text field's YDim to get its font size in millimetres in GetFont; a YDim
    ''' of 5 gives a 5.5 mm font.
    ''' </summary>
    Private Const MODIFFONT As Double = 1.1

    ''' <summary>
    ''' Maps the device printer type to the string stored in PrintMask.PrinterType. Both CO460
    ''' variants give the same string, and every other printer type, TDTV3_FR included, gives an
    ''' empty string.
    ''' </summary>
    Private Function GetDTAPrinterType(ByVal PrinterType As GDevice.GDeclaration.EPrinterType) As String

        Select Case PrinterType
            Case GDevice.GDeclaration.EPrinterType.TCO460_FR_1EL
                Return "CO460"
            Case GDevice.GDeclaration.EPrinterType.TCO460_Post_2EL
                Return "CO460"
            Case GDevice.GDeclaration.EPrinterType.TCOX70_1EL
                Return "COX70"
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Publishes the print masks of one product. For each ticket price group it runs the sale pass,
    ''' then the reservation pass, and each pass covers the ticket and then its linked tickets.
    ''' PrintMasks is shared across calls, so a format used by several tickets or products is built
    ''' only once. PrintAttributes collects every attribute name met while building new masks.
    ''' Returns False when a second deposit product is found, when a ticket format has XDim 0, or
    ''' when a sale format is missing; otherwise every branch that goes on resets Result to True, so
    ''' the result is True.
    ''' </summary>
    Friend Function PublishPrintMask(ByVal catalogTMP As GTmpCatalog, ByVal productTMP As GTmpProduct, ByVal languageList As List(Of GSupportedLanguage), ByVal defaultLanguage As GData.GDeclaration.EListLanguage, ByRef PrintMasks As List(Of GDTACommon.PrintMask), ByRef PrintAttributes As GGenericCollection(Of String)) As Boolean

        Dim Result As Boolean = True

        ' Shared by every FindPrintingFormatForOPOS call in this method; each For Each below walks
        ' it right after the call that filled it.
        Dim PrintingFormatColl As GGenericCollection(Of GPrintingFormat) = Nothing

        Dim PrintingFormat As GPrintingFormat
        Dim pfKey As GTmpKey
        Dim pm As GDTACommon.PrintMask
        ' One text-field buffer for the update branches, which walk a format's text fields with
        ' FindFirstTextField and FindNextTextField.
        Dim TF As New GTextField
        ' Set when PrintMasks already holds a mask whose id is the current format key; it is reset
        ' before each search because it is shared by all formats.
        Dim SearchedPM As Boolean = False
        Dim GoOn As Boolean = True

        ' Marks the start of this product in the log with its key.
        LogTitle(String.Format("PublishPrintMask {0}", productTMP.GetKey))

        ' Price groups are handled one by one, but masks, media ids and the deposit count build up
        ' across them through PrintMasks and catalogTMP.
        For Each tpg As GTmpTicketPriceGroup In productTMP.TicketPriceGroupList

            If GoOn Then
                'Traitement du mode vente et mode résa
                For pfType As GData.GDeclaration.EPFType = GData.GDeclaration.EPFType.SaleType To GData.GDeclaration.EPFType.ReservationType

                    ' The loop starts at SaleType, so the deposit search runs in the first pass
                    ' only, before any sale format is looked up.
                    If pfType = GData.GDeclaration.EPFType.SaleType Then
                        'S'il y a des produits en Gage associés au product on les recherche
                        Dim SupportColl As New List(Of GSupport)
                        ' A ticket with variable support looks up its single support by code;
                        ' otherwise every support used in the price group is scanned. If the
                        ' lookup fails, no deposit is checked in this pass, which goes on.
                        If tpg.Ticket.VariableSupport.Value Then
                            Dim Support As New GSupport
                            Result = GDataGDGlobal_definst.GD.FindSupport(tpg.Ticket.Support_CompanyCode, tpg.Ticket.Support_Code, Support)
                            If Result Then
                                SupportColl.Add(Support)
                            End If
                        Else
                            ' Asks the ticket for the supports of UsedTicketSupportType in this
                            ' price group; each support returned is checked for a deposit below.
                            Result = tpg.Ticket.FindAllSupportsInPG(tpg.PriceGroup.CompanyCode, tpg.PriceGroup.Code, GData.GDeclaration.ETicketSupportType.UsedTicketSupportType, SupportColl)
                        End If

                        If Result Then
                            'Y'a-t-il des garanties associés à la PG
                            For Each Support As GSupport In SupportColl
                                ' Only supports that name a ticket are checked. That ticket is
                                ' rebuilt as a GTmpTicket from the support's company code, code
                                ' and minimum unit, so that its key can be matched against the
                                ' catalog's product list.
                                If Not String.IsNullOrEmpty(Support.Ticket_CompanyCode.Value) Then
                                    Dim TmpTicket As New GTmpTicket
                                    TmpTicket.CompanyCode.Value = Support.Ticket_CompanyCode.Value
                                    TmpTicket.Code.Value = Support.Ticket_Code.Value
                                    TmpTicket.Usage = Support.Ticket_MinUnit.Value
                                    ' A ticket that is not itself a product of the catalog is
                                    ' ignored.
                                    If catalogTMP.ProducList.ExistItem(TmpTicket.GetKey) Then
                                        Dim TmpProduct As GTmpProduct = catalogTMP.ProducList.FindItem(TmpTicket.GetKey)
                                        ' catalogTMP.NbGarantee counts flagged deposits, and this
                                        ' code lets it reach only 1. The first product found is
                                        ' flagged and the count set to 1; a different, unflagged
                                        ' product found later stops the whole publish with
                                        ' ETooMuchDeposit. A product already flagged passes, so
                                        ' the same deposit reached through several supports or
                                        ' price groups is not counted twice.
                                        If Not TmpProduct.IsDeposit Then
                                            If catalogTMP.NbGarantee = 0 Then
                                                TmpProduct.IsDeposit = True
                                                catalogTMP.NbGarantee = 1
                                            Else
                                                InitError(GGlobal.EPublishMessages.ETooMuchDeposit, tpg.Ticket.GetKey, System.Reflection.MethodBase.GetCurrentMethod.Name)
                                                PublishPrintMask = False
                                                Exit Function
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                        ' A failed support lookup is not an error: Result is forced back to True
                        ' so the format checks below start clean.
                        Result = True
                    End If

                    ' The ticket gets its own masks in the sale pass only when Printable is set,
                    ' and in the reservation pass only when CRetraining is set. The linked-ticket
                    ' loop further down runs in both passes whatever these flags are.
                    If (pfType = GData.GDeclaration.EPFType.SaleType And tpg.Ticket.Printable.Value) OrElse (pfType = GData.GDeclaration.EPFType.ReservationType And tpg.Ticket.CRetraining.Value) Then
                        PrintingFormat = New GPrintingFormat
                        ' Fills PrintingFormatColl with the formats of this price group and ticket
                        ' for the current pass. A False return stops the publish only in the sale
                        ' pass.
                        Result = GDataGDGlobal_definst.GD.FindPrintingFormatForOPOS(tpg.PriceGroup.CompanyCode, tpg.PriceGroup.Code, tpg.Ticket, pfType, PrintingFormatColl)
                        If Result Then
                            ' A ticket can have several formats, and each one creates or reuses
                            ' its own mask.
                            For Each PrintingFormat In PrintingFormatColl

                                ' XDim becomes the mask height and the base of every Y flip in the
                                ' coordinate mappings, so a zero value stops the whole publish
                                ' with ENoLayoutSize, naming the format code and label.
                                If PrintingFormat.XDim = 0 Then
                                    InitError(GGlobal.EPublishMessages.ENoLayoutSize, PrintingFormat.Code.Value & " " & PrintingFormat.Label.Value, System.Reflection.MethodBase.GetCurrentMethod.Name)
                                    Return False
                                End If

                                ' The format key, made of company code and code, is the mask id.
                                ' Every ticket or linked ticket using the same format therefore
                                ' shares one mask.
                                pfKey = New GTmpKey(PrintingFormat.CompanyCode, PrintingFormat.Code)
                                'Remplissage de la collection de media
                                Dim PM_MA_ID As New GPrintmaskMapId(pfKey.GetKey, PrintingFormat.OPOSUsage)
                                ' The media id derived from the format key and its OPOS usage
                                ' enters the catalog's media list once, however many formats or
                                ' tickets lead to it.
                                If Not catalogTMP.MediaList.ExistItem(PM_MA_ID.MediaId) Then
                                    catalogTMP.MediaList.Add(PM_MA_ID.MediaId, PM_MA_ID.MediaId)
                                End If

                                ' The price group records which masks it uses for sale and which
                                ' for cancellation, keyed by map id; the reservation pass fills
                                ' CancelPrintMaskIds.
                                If pfType = GData.GDeclaration.EPFType.SaleType Then
                                    tpg.SalePrintMaskIds.Add(PM_MA_ID, pfKey.GetKey)
                                Else
                                    tpg.CancelPrintMaskIds.Add(PM_MA_ID, pfKey.GetKey)
                                End If

                                ' Linear scan of every mask built so far. It does not stop at the
                                ' first match, so its cost grows with the size of PrintMasks.
                                SearchedPM = False

                                For Each pmExist As GDTACommon.PrintMask In PrintMasks
                                    If pmExist.Id = pfKey.GetKey Then
                                        SearchedPM = True
                                    End If
                                Next

                                If Not SearchedPM Then
                                    ' A new mask starts with empty item and name arrays, which the
                                    ' helpers below replace.
                                    pm = New GDTACommon.PrintMask

                                    Dim PMI As New List(Of GDTACommon.PrintMaskItem)
                                    pm.PrintMaskItems = PMI.ToArray()

                                    Dim loLocalizedTextList As New List(Of GDTACommon.LocalizedText)
                                    pm.Name = loLocalizedTextList.ToArray()

                                    ' Only masks built for the ticket itself get a printer type;
                                    ' linked-ticket masks below leave PrinterType unset.
                                    pm.PrinterType = GetDTAPrinterType(PrintingFormat.PrinterType_Code)
                                    'Boucle sur les champs texte
                                    If PublishTextField(tpg, catalogTMP, PrintingFormat, languageList, pm, PrintAttributes, PrintMasks) Or PublishImageField(PrintingFormat, pm) Then
                                        ' The id is set only on masks that are kept, and it is the
                                        ' same key the duplicate search compares against.
                                        pm.Id = pfKey.GetKey

                                        ' The mask name is the format label, repeated once per
                                        ' supported language under the language code GGlobal
                                        ' returns for it.
                                        For Each SupportedLanguage As GSupportedLanguage In languageList
                                            loLocalizedTextList.Add(New GDTACommon.LocalizedText(GGlobal.GetDTALanguageCode(SupportedLanguage.LanguageCode), PrintingFormat.Label.Value))
                                        Next

                                        pm.Name = loLocalizedTextList.ToArray()

                                        ' Width takes YDim and Height takes XDim, the same pairing
                                        ' as the format Size built in GetPrintingArea and
                                        ' GetBarcodeMaskItem.
                                        pm.Width = PrintingFormat.YDim        'Inversés automatiquement par la classe DTA
                                        pm.Height = PrintingFormat.XDim

                                        ' Once appended, the id is seen by the duplicate search
                                        ' for every later format, price group and product.
                                        PrintMasks.Add(pm)
                                        Result = True
                                    Else
                                        Result = True
                                    End If
                                Else
                                    'Pas de nouveau pm à créer on le met à jour
                                    Result = PrintingFormat.FindFirstTextField(TF)

                                    ' When the mask already exists, only side effects are needed.
                                    ' Each text field re-registers its attribute names on this
                                    ' price group and may add a linked-ticket mask.
                                    ' SetPrintValue's return is overwritten at once, so only
                                    ' FindNextTextField ends the loop.
                                    Do While Result
                                        Result = SetPrintValue(catalogTMP, tpg, PrintingFormat, TF, languageList, PrintMasks)
                                        Result = PrintingFormat.FindNextTextField(TF)
                                    Loop
                                    Result = True
                                End If
                            Next
                        Else
                            ' A missing format is fatal only in the sale pass; the error names the
                            ' ticket and the price group.
                            If pfType = GData.GDeclaration.EPFType.SaleType Then
                                InitError(GGlobal.EPublishMessages.ENoPrintingFormat, tpg.Ticket.GetKey & " " & tpg.PriceGroup.GetKey, System.Reflection.MethodBase.GetCurrentMethod.Name)
                                PublishPrintMask = False
                                Exit Function
                            End If
                            ' A missing reservation format is accepted, and the pass moves on to
                            ' the linked tickets.
                            Result = True
                        End If
                    End If
                    'Traitement des ligne feuilles.
                    For Each LT As GTmpLinkedTicket In tpg.LinkedTicketList

                        ' Linked tickets issued on the same ticket are printed through the main
                        ' ticket's fields, which LinkedTicketPrintMask turns into masks. Only
                        ' linked tickets issued separately get formats of their own here.
                        If Not LT.IssueOnSameTicket Then
                            PrintingFormat = New GPrintingFormat
                            ' The lookup uses the price group's codes with the linked ticket in
                            ' place of the ticket, for the current pass type.
                            Result = GDataGDGlobal_definst.GD.FindPrintingFormatForOPOS(tpg.PriceGroup.CompanyCode, tpg.PriceGroup.Code, LT, pfType, PrintingFormatColl)

                            If Result Then

                                ' The same build-or-update logic as for the ticket, using
                                ' PublishLTextField and LPrintMaskIds. Here formats are not
                                ' checked for XDim, and no printer type is set on the mask.
                                For Each PrintingFormat In PrintingFormatColl

                                    pfKey = New GTmpKey(PrintingFormat.CompanyCode, PrintingFormat.Code)
                                    'Remplissage de la collection de media
                                    Dim PM_MA_ID As New GPrintmaskMapId(pfKey.GetKey, PrintingFormat.OPOSUsage)
                                    If Not catalogTMP.MediaList.ExistItem(PM_MA_ID.MediaId) Then
                                        catalogTMP.MediaList.Add(PM_MA_ID.MediaId, PM_MA_ID.MediaId)
                                    End If

                                    ' The map id goes into the linked ticket's own list in both
                                    ' passes; there is no separate sale or cancel list for linked
                                    ' tickets.
                                    LT.LPrintMaskIds.Add(PM_MA_ID, pfKey.GetKey)

                                    SearchedPM = False

                                    For Each pmExist As GDTACommon.PrintMask In PrintMasks
                                        If pmExist.Id = pfKey.GetKey Then
                                            SearchedPM = True
                                        End If
                                    Next

                                    If Not SearchedPM Then
                                        pm = New GDTACommon.PrintMask

                                        Dim PMI As New List(Of GDTACommon.PrintMaskItem)
                                        pm.PrintMaskItems = PMI.ToArray()

                                        Dim loLocalizedTextList As New List(Of GDTACommon.LocalizedText)

                                        pm.Name = loLocalizedTextList.ToArray()

                                        ' As for the ticket, both helpers always run and the mask
                                        ' is kept only if either produced an item. Attribute names
                                        ' found here are recorded on the linked ticket through
                                        ' MapLTextField.
                                        If PublishLTextField(LT, catalogTMP, PrintingFormat, languageList, pm, PrintAttributes, PrintMasks) Or PublishImageField(PrintingFormat, pm) Then
                                            pm.Id = pfKey.GetKey

                                            For Each SupportedLanguage As GSupportedLanguage In languageList
                                                'Ticket Unit équivalent au Label
                                                loLocalizedTextList.Add(New GDTACommon.LocalizedText(GGlobal.GetDTALanguageCode(SupportedLanguage.LanguageCode), PrintingFormat.Label.Value))

                                            Next

                                            pm.Name = loLocalizedTextList.ToArray()

                                            pm.Width = PrintingFormat.YDim        'Inversés automatiquement par la classe DTA
                                            pm.Height = PrintingFormat.XDim

                                            PrintMasks.Add(pm)
                                            Result = True
                                        Else
                                            Result = True
                                        End If
                                    Else
                                        'Pas de nouveau pm à créer on le met à jour
                                        Result = PrintingFormat.FindFirstTextField(TF)

                                        Do While Result
                                            ' The update path passes the price group to
                                            ' SetPrintValue, so attribute names found on a reused
                                            ' linked-ticket format are recorded on tpg and not on
                                            ' the linked ticket.
                                            Result = SetPrintValue(catalogTMP, tpg, PrintingFormat, TF, languageList, PrintMasks)
                                            Result = PrintingFormat.FindNextTextField(TF)
                                        Loop

                                        Result = True
                                    End If
                                Next
                            Else
                                If pfType = GData.GDeclaration.EPFType.SaleType Then
                                    ' The error names the linked ticket and the price group, and
                                    ' the publish stops as it does for the ticket.
                                    InitError(GGlobal.EPublishMessages.ENoPrintingFormat, LT.GetKey & " " & tpg.PriceGroup.GetKey, System.Reflection.MethodBase.GetCurrentMethod.Name)
                                    PublishPrintMask = False
                                    Exit Function
                                End If
                                Result = True
                            End If
                        End If ' issueonsameticket
                    Next
                Next
            End If
        Next
        ' Returns the last value of Result once every price group and both passes have been
        ' handled.
        PublishPrintMask = Result

    End Function

    ''' <summary>
    ''' Copies the attribute names collected on linked tickets onto each price group of the same
    ''' product whose key equals the linked ticket's key, skipping names already present. It only
    ''' has work to do once MapLTextField has filled LPrintAttributes. Linked tickets without
    ''' attributes are skipped, and a key that matches no price group has no effect. Products are
    ''' never compared with each other.
    ''' </summary>
    Friend Sub MovePrintingAttributes(ByVal productlist As GGenericCollection(Of GTmpProduct))
        Dim idtpg As GTmpTicketPriceGroup = Nothing
        Dim idLT As String = ""

        For Each p As GTmpProduct In productlist

            For Each tpg As GTmpTicketPriceGroup In p.TicketPriceGroupList

                For Each lt As GTmpLinkedTicket In tpg.LinkedTicketList

                    If lt.LPrintAttributes.Count > 0 Then


                        idLT = lt.GetKey

                        ' This For Each reuses idtpg, declared above. Every price group whose key
                        ' matches receives the attributes, not just the first one.
                        For Each idtpg In p.TicketPriceGroupList

                            If idtpg.GetKey = idLT Then

                                For Each attrib As String In lt.LPrintAttributes

                                    ' ExistItem keeps the target list free of duplicates when
                                    ' several linked tickets carry the same name.
                                    If Not idtpg.PrintAttributes.ExistItem(attrib) Then
                                        idtpg.PrintAttributes.Add(attrib)
                                    End If

                                Next

                            End If

                        Next

                    End If

                Next

            Next
        Next
    End Sub


    ''' <summary>
    ''' Fills in the layout of a text mask item from the field and its format: alignment, frame and
    ''' colours, angle, size, location and font. The area is computed in the format's axes by
    ''' GetPrintingArea and turned upright by GetHorizontalArea. Its top-left corner is then mapped
    ''' with AxisToDTA, and the rotation itself is carried only by Angle.
    ''' </summary>
    Private Sub TranslateTextProperties(printingFormat As GPrintingFormat, textField As GTextField, ByRef pmi As GDTACommon.TextPrintMaskItem)

        ' Defaults for every text item: Near horizontally, Center vertically, Height 0, and a new
        ' frame whose colour is set just below.
        pmi.Alignment = GDTACommon.StringAlignmentEnum.Near
        pmi.LineAlignment = GDTACommon.StringAlignmentEnum.Center
        pmi.Height = 0
        pmi.Frame = New GDTACommon.Frame()

        ' Bit 1 of Style swaps the colours: the frame takes TextColor and the text takes
        ' BackColor; otherwise the frame takes BackColor. Colours are stored as OLE values and
        ' converted with ColorTranslator.FromOle. Bits 2, 4 and 8 are read in GetFont.
        If (textField.Style And 1) = 1 Then
            pmi.Frame.FrameColor = New GDTACommon.Color(ColorTranslator.FromOle(textField.TextColor))
            pmi.TextColor = New GDTACommon.Color(ColorTranslator.FromOle(textField.BackColor))
        Else
            pmi.Frame.FrameColor = New GDTACommon.Color(ColorTranslator.FromOle(textField.BackColor))
            pmi.TextColor = New GDTACommon.Color(ColorTranslator.FromOle(textField.TextColor))
        End If

        ' XDim is the format height around which AxisToDTA flips coordinates, and the printer type
        ' decides whether AxisNormalization does anything.
        Dim coordTransformations = New Transformations(printingFormat.PrinterType_Code, printingFormat.XDim)
        ' AxisNormalization is applied to the raw field position before the area is measured; for
        ' every printer type but TDTV3_FR it leaves the point unchanged.
        Dim textArea = GetPrintingArea(textField, printingFormat, coordTransformations.AxisNormalization)
        Dim horizontalPrintingArea = textArea.GetHorizontalArea()
        ' Angle comes from the writing direction (0, 90, 180 or 270), while Size and Location
        ' describe the upright area.
        pmi.Angle = textArea.Angle
        pmi.Size = New GDTACommon.Coordinates(horizontalPrintingArea.Size.Width, horizontalPrintingArea.Size.Height)
        ' AxisToDTA maps (X, Y) to (Y, XDim - X). With XDim 54, a top-left corner at (16.4, 20)
        ' becomes (20, 37.6).
        pmi.Location = horizontalPrintingArea.TopLeft.Transform(coordTransformations.AxisToDTA)

        pmi.Font = GetFont(textField)
        ' Text items use Default usage; the barcode item uses Undefined.
        pmi.Usage = GDTACommon.PrintMaskUsageEnum.Default

    End Sub

    ''' <summary>
    ''' Builds the font from Style bits 2, 4 and 8, which add Bold, Underline and Italic and can
    ''' combine; Regular is used only when none is set. The name is Arial unless the field names a
    ''' font. The size is YDim times MODIFFONT in millimetres, so a field with YDim 4 and Style 6
    ''' gets a bold, underlined 4.4 mm font.
    ''' </summary>
    Private Function GetFont(textField As GTextField) As GDTACommon.Font
        Dim font = New GDTACommon.Font
        Dim styles = New List(Of GDTACommon.FontStyleEnum)

        If (textField.Style And 2) = 2 Then
            styles.Add(GDTACommon.FontStyleEnum.Bold)
        End If

        If (textField.Style And 4) = 4 Then
            styles.Add(GDTACommon.FontStyleEnum.Underline)
        End If

        If (textField.Style And 8) = 8 Then
            styles.Add(GDTACommon.FontStyleEnum.Italic)
        End If

        If styles.Count = 0 Then
            styles.Add(GDTACommon.FontStyleEnum.Regular)
        End If

        font.Style = styles.ToArray()

        font.Name = "Arial"
        If Not String.IsNullOrEmpty(textField.Font.Value) Then
            font.Name = textField.Font.Value
        End If

        font.Size = textField.YDim * MODIFFONT
        font.Unit = GDTACommon.GraphicsUnitEnum.Millimeter

        Return font
    End Function

    ''' <summary>
    ''' Holds the two coordinate mappings for one format. AxisToDTA turns (X, Y) into (Y,
    ''' formatHeight - X). AxisNormalization is the identity except for TDTV3_FR printers, where (X,
    ''' Y) becomes (formatHeight - Y, X); with height 54, the point (10, 20) becomes (34, 10). Both
    ''' lambdas capture formatHeight, so an instance belongs to the one format whose height was
    ''' passed in.
    ''' </summary>
    Private Class Transformations
        Public ReadOnly AxisToDTA As GDTACommon.ICoordinatesTransformation
        Public ReadOnly AxisNormalization As GDTACommon.ICoordinatesTransformation

        Public Sub New(printerType As GDevice.GDeclaration.EPrinterType, formatHeight As Int16)
            AxisToDTA = New GeneriqueTransformation(Function(p) New GDTACommon.Coordinates(p.Y, formatHeight - p.X))
            AxisNormalization = New GeneriqueTransformation(Function(p) p)
            If printerType = GDevice.GDeclaration.EPrinterType.TDTV3_FR Then
                AxisNormalization = New GeneriqueTransformation(Function(p) New GDTACommon.Coordinates(formatHeight - p.Y, p.X))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Wraps a lambda as an ICoordinatesTransformation, so that Transformations can define its
    ''' mappings inline; Transform only invokes the stored function.
    ''' </summary>
    Private Class GeneriqueTransformation
        Implements GDTACommon.ICoordinatesTransformation

        Private ReadOnly _transform As Func(Of GDTACommon.Coordinates, GDTACommon.Coordinates)

        Public Sub New(transform As Func(Of GDTACommon.Coordinates, GDTACommon.Coordinates))
            _transform = transform
        End Sub

        Public Function Transform(p As GDTACommon.Coordinates) As GDTACommon.Coordinates Implements GDTACommon.ICoordinatesTransformation.Transform
            Return _transform.Invoke(p)
        End Function

    End Class

    ''' <summary>
    ''' Returns the barcode configuration for a printer type, or Nothing when there is no common
    ''' configuration or UseBarCode is off. Only left-to-right entries count. An entry for this
    ''' exact printer type is returned at once. An entry whose printer type is 255 is kept as a
    ''' fallback, and if several exist the last one read wins. With no match and no fallback the
    ''' result is Nothing.
    ''' </summary>
    Private Function GetBestBarcodeConfiguration(printerType As GDevice.GDeclaration.EPrinterType) As GSDControl.GACSkiBarCode
        'S'il n'y pas de configuration de code à barre alors retour vide
        If GSDControl.GGlobal.GGSDC.CommonConfig Is Nothing OrElse GSDControl.GGlobal.GGSDC.CommonConfig.UseBarCode = False Then
            Return Nothing
        End If

        Dim bcDefault As GSDControl.GACSkiBarCode = Nothing
        Dim bc As New GSDControl.GACSkiBarCode
        ' Walks every barcode entry with the FindFirstBarCode and FindNextBarCode cursor; the Do
        ' ... Loop While form runs the body for the first entry before asking for the next.
        If GSDControl.GGlobal.GGSDC.FindFirstBarCode(bc) Then
            Do
                'Uniquement celui lu sur place
                If bc.GWritingDirection = GDevice.GDeclaration.EFieldWritingDirection.EFLeftToRight Then
                    If bc.GPrinterType = printerType Then
                        Return bc
                    ElseIf bc.GPrinterType = 255 Then
                        bcDefault = bc
                    End If
                End If
                ' A new object is created before each FindNextBarCode call, so the object held in
                ' bcDefault is never the one filled next.
                bc = New GSDControl.GACSkiBarCode
            Loop While GSDControl.GGlobal.GGSDC.FindNextBarCode(bc)
        End If
        Return bcDefault
    End Function

    ''' <summary>
    ''' Computes the rectangle a text field covers in the format's axes after normalization. The
    ''' length along the text is the smaller of 2.6 per character and the room left on the sheet
    ''' from the position toward the edge set by the direction. The thickness across the text is the
    ''' field's YDim. The size is clamped between zero and the format size, then multiplied by
    ''' baseSize or baseSizeVertical.
    ''' </summary>
    Private Function GetPrintingArea(textField As GTextField, printingFormat As GPrintingFormat, ByVal axisNormalization As GDTACommon.ICoordinatesTransformation) As PrintingArea
        ' baseSize stretches the height of horizontal areas by 16/10 and baseSizeVertical
        ' stretches the width of vertical ones; neither changes the length along the text.
        Dim baseSize As New Size(1, 16 / 10)
        Dim baseSizeVertical = New Size(16 / 10, 1)

        ' The field's YDim, held in angle, is the thickness of the area across the writing
        ' direction. The rotation comes from the writing direction through PrintingArea.GetAngle.
        Dim angle As Double = textField.YDim

        ' Width is the format's YDim and Height its XDim, matching the mask's Width and Height.
        Dim printingFormatSize = New Size(printingFormat.YDim, printingFormat.XDim)

        ' Every case below works on this normalized point, so a TDTV3_FR position has already been
        ' rotated.
        Dim position = New GDTACommon.Coordinates(textField.XPos, textField.YPos).Transform(axisNormalization)

        'La longueur du champ texte (longueur des chaines de caratères)
        'est multipliée par 16. Cette valeur donne un mauvais résultat, elle semble infiniment plus grande
        'que la largeur de la feuille. Ici on calcule la longueur du champ.
        Dim calculatedDimension = Double.MaxValue
        ' With zero or one character the length is left unbounded, so only the room on the sheet
        ' limits it. Ten characters give a length of 26.
        If (textField.NumberOfChar > 1) Then
            calculatedDimension = 2.6 * textField.NumberOfChar
        End If

        ' Each writing direction treats the position as a different corner and measures the room
        ' toward a different sheet edge.
        Select Case textField.WritingDirection

            Case GDevice.GDeclaration.EFieldWritingDirection.EFBottomToTop

                'Lecture de bas en haut
                Dim bottomLeft As GDTACommon.Coordinates = position

                'Ce n'est pas le x du coin bas gauche qui influe sur la largeur
                'mais la place restante.
                'Ce point doit être au plus près du point de positionnement.
                'Le point bottomRight formé ne doit pas déborder la feuille.
                'Or, quand on décale une feuille les valeurs peuvent devenir négatives, justifiant l'utilité
                'de les recalculer hors pool et donc inconnu avant l'export.
                'aussi souvent au dessus de 200. Impossible de les obtenir sans cette fonction.
                Dim bottomLength As Decimal = Math.Min(calculatedDimension, printingFormatSize.Height - bottomLeft.X)

                ' Example with format size (86, 54), position (10, 30), 10 characters and YDim 4:
                ' the length is min(26, 54 - 10) = 26, and the size (4, 26) fits within the
                ' format.
                Dim normalSize = Size.FromValues(angle, bottomLength)
                ' InRange keeps each side between zero and the matching format side, so a position
                ' beyond the edge gives a length of zero rather than a negative one.
                Dim normalSize2 = normalSize.InRange(Size.Zero, printingFormatSize)

                ' The corner moves down by the thickness. In the example the bottom-left becomes
                ' (10, 26), and the final size is (6.4, 26) after the 16/10 stretch of the width.
                Dim newBottomLeft = New GDTACommon.Coordinates(bottomLeft.X, bottomLeft.Y - angle)

                Return New PrintingArea(newBottomLeft, normalSize2 * baseSizeVertical, textField.WritingDirection)

            Case GDevice.GDeclaration.EFieldWritingDirection.EFTopToBottom

                'Lecture de haut en bas

                Dim bottomRight As GDTACommon.Coordinates = position


                Dim vbottomLength = bottomRight.X
                ' The position is the bottom-right corner, and the room is its X value. For
                ' position (40, 30) with 10 characters the length is min(26, 40) = 26.
                Dim bottomLength As Decimal = Math.Min(calculatedDimension, vbottomLength)
                Dim normalSize = Size.FromValues(angle, bottomLength)

                Dim normalSize2 = normalSize.InRange(Size.Zero, printingFormatSize)

                ' The corner moves back along X by the length. In the example the bottom-left
                ' becomes (14, 30), with size (6.4, 26) when YDim is 4.
                Dim newBottomLeft = New GDTACommon.Coordinates(bottomRight.X - bottomLength, bottomRight.Y)

                Return New PrintingArea(newBottomLeft, normalSize2 * baseSizeVertical, textField.WritingDirection)

            Case GDevice.GDeclaration.EFieldWritingDirection.EFRightToLeft

                'Lecture de droite à gauche

                Dim bottomRight As GDTACommon.Coordinates = position

                Dim vbottomLength = bottomRight.Y

                ' The room is the Y of the bottom-right corner. For position (40, 50), 10
                ' characters and YDim 4, the length is min(26, 50) = 26.
                Dim bottomLength As Decimal = Math.Min(calculatedDimension, vbottomLength)

                Dim normalSize = Size.FromValues(bottomLength, angle)

                Dim normalSize2 = normalSize.InRange(Size.Zero, printingFormatSize)

                ' The corner moves back by the thickness along X and by the length along Y. In the
                ' example the bottom-left becomes (36, 24), and the size is (26, 6.4) after the
                ' 16/10 stretch of the height.
                Dim newBottomLeft = New GDTACommon.Coordinates(bottomRight.X - angle, bottomRight.Y - bottomLength)

                Return New PrintingArea(newBottomLeft, normalSize2 * baseSize, textField.WritingDirection)

                'Lecture sur place
            Case Else

                Dim bottomLeft As GDTACommon.Coordinates = position
                ' Left-to-right and any other direction measure the room from Y to the format's
                ' width. At (10, 20) on a format 86 wide the room is 66.
                Dim vbottomLength = (printingFormatSize.Width - bottomLeft.Y)

                Dim bottomLength = Math.Min(calculatedDimension, vbottomLength)
                Dim normalSize = Size.FromValues(bottomLength, angle)

                Dim normalSize2 = normalSize.InRange(Size.Zero, printingFormatSize)

                ' The position itself is the bottom-left corner. With 10 characters and YDim 4 the
                ' size is (26, 6.4).
                Return New PrintingArea(bottomLeft, normalSize2 * baseSize, textField.WritingDirection)

        End Select
    End Function

    ''' <summary>
    ''' A rectangle in the format's axes with its bottom-left corner, size, writing direction and an
    ''' Angle derived from that direction. TopLeft is BottomLeft with Size.Height added to X and Y
    ''' unchanged, so the height runs along X. For example, a bottom-left of (10, 20) with size (26,
    ''' 6.4) gives a top-left of (16.4, 20).
    ''' </summary>
    Private Structure PrintingArea
        Public ReadOnly BottomLeft As GDTACommon.Coordinates

        Public ReadOnly Property TopLeft As GDTACommon.Coordinates
            Get
                Return _TopLeft
            End Get
        End Property
        Private _TopLeft As GDTACommon.Coordinates

        Public ReadOnly Size As Size

        Public ReadOnly Angle As Decimal

        Private ReadOnly _direction As GDevice.GDeclaration.EFieldWritingDirection

        Public Sub New(bottomLeftPoint As GDTACommon.Coordinates, areaSize As Size, direction As GDevice.GDeclaration.EFieldWritingDirection)
            Me.Size = areaSize
            Angle = GetAngle(direction)
            BottomLeft = bottomLeftPoint
            _TopLeft = New GDTACommon.Coordinates() With {.X = bottomLeftPoint.X + areaSize.Height, .Y = bottomLeftPoint.Y}
            Me._direction = direction
        End Sub


        ''' <summary>
        ''' For the two vertical directions the area is turned upright. BottomLeft is rotated by 90
        ''' degrees about the rectangle's centre, width and height are swapped, and the result is
        ''' shifted back along X by the old width. The direction is kept, so Angle still reports the
        ''' rotation. Every other direction returns a copy with the same corner and size.
        ''' </summary>
        Public Function GetHorizontalArea() As PrintingArea
            Select Case _direction
                Case GDevice.GDeclaration.EFieldWritingDirection.EFTopToBottom, GDevice.GDeclaration.EFieldWritingDirection.EFBottomToTop
                    ' The centre lies half the height along X and half the width along Y from
                    ' BottomLeft, consistent with height running along X.
                    Dim center = New GDTACommon.Coordinates() With {.X = BottomLeft.X + 0.5 * Size.Height, .Y = BottomLeft.Y + 0.5 * Size.Width}
                    Dim bottomLeftHori = BottomLeft.Rotate(90, center)
                    Dim sizeHori = New Size(Size.Height, Size.Width)
                    Dim bottomLeftHori2 = New GDTACommon.Coordinates(bottomLeftHori.X - Size.Width, bottomLeftHori.Y)
                    Return New PrintingArea(bottomLeftHori2, sizeHori, Me._direction)
                Case Else
                    Return New PrintingArea(New GDTACommon.Coordinates(BottomLeft.X, BottomLeft.Y), New Size(Size.Width, Size.Height), Me._direction)
            End Select

        End Function

        ''' <summary>
        ''' Degrees for the mask item: 270 for bottom-to-top, 180 for right-to-left, 90 for
        ''' top-to-bottom, and 0 for left-to-right or any other value.
        ''' </summary>
        Private Function GetAngle(direction As GDevice.GDeclaration.EFieldWritingDirection) As Integer
            Select Case direction
                Case GDevice.GDeclaration.EFieldWritingDirection.EFBottomToTop
                    Return 270
                Case GDevice.GDeclaration.EFieldWritingDirection.EFRightToLeft
                    Return 180
                Case GDevice.GDeclaration.EFieldWritingDirection.EFTopToBottom
                    Return 90
                Case Else
                    Return 0
            End Select

        End Function

    End Structure

    ''' <summary>
    ''' A pair of Decimal values used for areas in this module. Inside the module the name Size
    ''' binds to this structure, not to the imported System.Drawing.Size.
    ''' </summary>
    Private Structure Size
        Public Width As Decimal
        Public Height As Decimal

        ''' <summary>
        ''' Lower bound passed to InRange, so that no side can become negative.
        ''' </summary>
        Public Shared ReadOnly Zero As New Size(0, 0)

        Public Sub New(widthValue As Decimal, heightValue As Decimal)
            Me.Width = widthValue
            Me.Height = heightValue
        End Sub

        ''' <summary>
        ''' Multiplies component by component, which is how the 16/10 stretch is applied: (26, 4) *
        ''' (1, 1.6) gives (26, 6.4).
        ''' </summary>
        Public Shared Operator *(s As Size, coeff As Size) As Size
            Return New Size(s.Width * coeff.Width, s.Height * coeff.Height)
        End Operator

        Public Shared Function FromValues(widthValue As Decimal, heightValue As Decimal) As Size
            Return New Size(widthValue, heightValue)
        End Function

        ''' <summary>
        ''' Clamps each side on its own: (30, 4) within (0, 0)-(86, 54) stays (30, 4), while (-5,
        ''' 60) becomes (0, 54).
        ''' </summary>
        Public Function InRange(min As Size, max As Size) As Size
            Return New Size(Math.Min(Math.Max(Me.Width, min.Width), max.Width), Math.Min(Math.Max(Me.Height, min.Height), max.Height))
        End Function

    End Structure


    ''' <summary>
    ''' Adds a bitmap item for every picture field that has a MoreInfo_Code, as a B2CImage
    ''' placeholder in a white frame, and returns True if at least one was added. Each item is put
    ''' in front of the existing PrintMaskItems. With several pictures the last one found therefore
    ''' comes first, and all images come before the text items set by PublishTextField.
    ''' </summary>
    Private Function PublishImageField(ByVal PF As GData.GPrintingFormat, ByRef PM As GDTACommon.PrintMask) As Boolean

        'Retourne true pour dire qu'un champ image a été créé
        PublishImageField = False
        ' TPI is one reused buffer filled by FindFirstPictureField and FindNextPictureField; the
        ' loop ends when either returns False.
        Dim TPI As New GData.GPictureField

        Dim Result As Boolean = PF.FindFirstPictureField(TPI)

        Do While Result

            Dim PrintMaskItem As New GDTACommon.BitmapPrintMaskItem()

            'Si un fichier joint est utilisé, on ajoute le champ PM image avec ou sans positionement à 0 dans le pool
            If TPI.MoreInfo_Code.Value <> "" Then
                ' Pictures without MoreInfo_Code are skipped without a warning and leave the
                ' result unchanged.
                PublishImageField = True

                Dim BitmapPrintItem As New GDTACommon.BitmapPrintItemPlaceHolder()
                BitmapPrintItem.PlaceHolder = GDTACommon.BitmapPlaceHolderEnum.B2CImage
                PrintMaskItem.BitmapPrintItem = BitmapPrintItem
                PrintMaskItem.Location = New GDTACommon.Coordinates()


                ' Location.X comes from the picture's YPos, and Location.Y is XDim minus the far
                ' edge (XPos plus the height). This is the same swap and flip AxisToDTA applies to
                ' text corners. With XDim 54, XPos 10 and no ZoomY, Location.Y is 54 - (10 + 31) =
                ' 13.
                PrintMaskItem.Location.X = TPI.YPos
                ' The angle is the picture's own Rotation, whereas text items take theirs from the
                ' writing direction.
                PrintMaskItem.Angle = TPI.Rotation

                PrintMaskItem.Frame = New GDTACommon.Frame(New GDTACommon.Color(Color.White))
                PrintMaskItem.Size = New GDTACommon.Coordinates()


                ' A zero ZoomX is replaced by 26 and a zero ZoomY by 31. The replacement height
                ' also enters the Y position, so size and location stay consistent.
                If TPI.ZoomX = 0 Then
                    PrintMaskItem.Size.X = 26
                Else
                    PrintMaskItem.Size.X = TPI.ZoomX
                End If

                If TPI.ZoomY = 0 Then
                    PrintMaskItem.Size.Y = 31
                    PrintMaskItem.Location.Y = PF.XDim - (TPI.XPos + 31)

                Else
                    PrintMaskItem.Size.Y = TPI.ZoomY
                    PrintMaskItem.Location.Y = PF.XDim - (TPI.XPos + TPI.ZoomY)
                End If

                PrintMaskItem.Usage = GDTACommon.PrintMaskUsageEnum.Default

                Dim NewPM As New List(Of GDTACommon.PrintMaskItem)
                NewPM.Add(PrintMaskItem)
                If PM.PrintMaskItems IsNot Nothing Then NewPM.AddRange(PM.PrintMaskItems)
                PM.PrintMaskItems = NewPM.ToArray()
            End If

            Result = PF.FindNextPictureField(TPI)

        Loop

    End Function

    ''' <summary>
    ''' Maps each text field of the format with MapTextField, then places every accepted field with
    ''' TranslateTextProperties and collects it. For formats with EOPOSPrinting usage a barcode item
    ''' is added when a barcode configuration exists. The collected items replace pm.PrintMaskItems,
    ''' and the result says whether any item was produced. Fields that MapTextField rejects are left
    ''' out, although for linked-ticket fields the mapping may already have added separate masks to
    ''' PrintMasks.
    ''' </summary>
    Private Function PublishTextField(ByRef tpg As GTmpTicketPriceGroup, ByVal catalogTMP As GTmpCatalog, ByVal pf As GData.GPrintingFormat, ByVal languageList As List(Of GSupportedLanguage), ByRef pm As GDTACommon.PrintMask, ByRef PrintAttributes As GGenericCollection(Of String), ByRef PrintMasks As List(Of GDTACommon.PrintMask)) As Boolean

        Dim TF As New GTextField
        'Boucle sur les champs texte
        Dim PMI As New List(Of GDTACommon.PrintMaskItem)

        Dim Result As Boolean = pf.FindFirstTextField(TF)

        Dim TextPrintMaskItem As GDTACommon.TextPrintMaskItem

        Do While Result
            ' A fresh item is used for each field, because MapTextField keeps whatever
            ' TextPrintItems the item already holds.
            TextPrintMaskItem = New GDTACommon.TextPrintMaskItem()

            If MapTextField(tpg, catalogTMP, pf, TF, languageList, TextPrintMaskItem, PrintAttributes, PrintMasks) Then
                TranslateTextProperties(pf, TF, TextPrintMaskItem)
                PMI.Add(TextPrintMaskItem)
            End If
            Result = pf.FindNextTextField(TF)
        Loop

        ' Only masks of formats with EOPOSPrinting usage can get a barcode item.
        If pf.OPOSUsage = GData.GDeclaration.EOPOSUsage.EOPOSPrinting Then
            TextPrintMaskItem = GetBarcodeMaskItem(pf)
            If TextPrintMaskItem IsNot Nothing Then
                PMI.Add(TextPrintMaskItem)
            End If
        End If

        pm.PrintMaskItems = PMI.ToArray()

        ' PublishPrintMask keeps the mask only when this is True, so a barcode item alone is
        ' enough to keep it.
        Return pm.PrintMaskItems.Length > 0

    End Function

    ''' <summary>
    ''' Builds a barcode placeholder item from the best barcode configuration, or returns Nothing.
    ''' The area starts at (GXPos, GYPos), spans from GYPos to the format's width and is GYDim
    ''' thick. It gets no normalization, no 16/10 stretch and no clamp. Example: format (86, 54)
    ''' with a barcode at (5, 10) and GYDim 8 gives size (76, 8) and top-left (13, 10), which
    ''' AxisToDTA maps to (10, 41).
    ''' </summary>
    Private Function GetBarcodeMaskItem(ByVal printingFormat As GPrintingFormat) As GDTACommon.TextPrintMaskItem
        Dim bc = GetBestBarcodeConfiguration(printingFormat.PrinterType_Code)
        If bc Is Nothing Then
            Return Nothing
        End If

        Dim printingFormatSize = New Size(printingFormat.YDim, printingFormat.XDim)
        Dim bottomLeft = New GDTACommon.Coordinates(bc.GXPos, bc.GYPos)

        Dim yDim As Decimal = printingFormatSize.Width - bc.GYPos
        Dim barcodeArea = New PrintingArea(bottomLeft, New Size(yDim, bc.GYDim), GDevice.GDeclaration.EFieldWritingDirection.EFLeftToRight)
        ' The format height is narrowed with CShort to match the Int16 parameter of
        ' Transformations.
        Dim coordTransformations = New Transformations(printingFormat.PrinterType_Code, CShort(printingFormatSize.Height))
        Dim printMaskItem As New GDTACommon.TextPrintMaskItem()
        printMaskItem.Location = barcodeArea.TopLeft.Transform(coordTransformations.AxisToDTA)
        printMaskItem.Size = New GDTACommon.Coordinates(barcodeArea.Size.Width, barcodeArea.Size.Height)
        printMaskItem.Angle = 0
        printMaskItem.Frame = New GDTACommon.Frame(New GDTACommon.Color(Color.White))
        printMaskItem.Usage = GDTACommon.PrintMaskUsageEnum.Undefined

        printMaskItem.TextPrintItems = New GDTACommon.TextPrintItem() _
            {New GDTACommon.TextPrintItemPlaceHolder() With {.PlaceHolder = GDTACommon.TextPlaceHolderEnum.Barcode}}
        ' The barcode text uses a fixed 3 mm regular Tahoma in black, with Near alignment both
        ' ways, unlike the centred text items.
        printMaskItem.Font = New GDTACommon.Font() With {.Name = "Tahoma", .Size = 3, .Unit = GDTACommon.GraphicsUnitEnum.Millimeter,
            .Style = New GDTACommon.FontStyleEnum() {GDTACommon.FontStyleEnum.Regular}}
        printMaskItem.TextColor = New GDTACommon.Color(Color.Black)
        printMaskItem.Alignment = GDTACommon.StringAlignmentEnum.Near
        printMaskItem.LineAlignment = GDTACommon.StringAlignmentEnum.Near
        printMaskItem.Height = 0

        Return printMaskItem
    End Function

    ''' <summary>
    ''' Linked-ticket counterpart of PublishTextField. Fields are mapped by MapLTextField, which
    ''' records attribute names on the linked ticket, and no barcode item is ever added.
    ''' </summary>
    Private Function PublishLTextField(ByRef lt As GTmpLinkedTicket, ByVal catalogTMP As GTmpCatalog, ByVal pf As GData.GPrintingFormat, ByVal languageList As List(Of GSupportedLanguage), ByRef pm As GDTACommon.PrintMask, ByRef PrintAttributes As GGenericCollection(Of String), ByRef PrintMasks As List(Of GDTACommon.PrintMask)) As Boolean

        Dim TF As New GTextField
        'Boucle sur les champs texte
        Dim PMI As New List(Of GDTACommon.PrintMaskItem)

        Dim Result As Boolean = pf.FindFirstTextField(TF)

        Dim TextPrintMaskItem As GDTACommon.TextPrintMaskItem

        Do While Result
            TextPrintMaskItem = New GDTACommon.TextPrintMaskItem()

            If MapLTextField(lt, catalogTMP, TF, languageList, TextPrintMaskItem, PrintAttributes, PrintMasks) Then
                TranslateTextProperties(pf, TF, TextPrintMaskItem)
                PMI.Add(TextPrintMaskItem)
            End If

            Result = pf.FindNextTextField(TF)

        Loop

        pm.PrintMaskItems = PMI.ToArray()

        Return pm.PrintMaskItems.Length > 0

    End Function

    ''' <summary>
    ''' Cuts and cases a fixed text. FirstChar is 1-based, with 0 and 1 both starting at the
    ''' beginning, and NumberOfChar is the length. A length of 0, or one running past the end, means
    ''' the rest of the string. ULCase then lowers it, uppers it, or capitalises only its first
    ''' letter. Example: "Sunshine" with FirstChar 3, NumberOfChar 4 and initials gives "nshi", then
    ''' "Nshi".
    ''' </summary>
    Private Function FormatFixedText(ByVal TF As GTextField, ByVal StValue As String) As String
        Dim TextAfterPart1 As String

        Dim First As Integer
        Dim Number As Integer


        TextAfterPart1 = StValue
        First = TF.FirstChar
        Number = TF.NumberOfChar

        'Lecture des propriétes
        If First > 0 Then
            First = First - 1
        End If

        ' Example: "Sunshine" with FirstChar 7 and NumberOfChar 5 asks for 5 of the 2 characters
        ' left, so Number becomes 0 and "ne" is returned. A FirstChar more than one past the end
        ' makes Substring throw.
        If Number > StValue.Length - First Then
            Number = 0
        End If

        If Number > 0 Then
            TextAfterPart1 = TextAfterPart1.Substring(First, Number)
        Else
            TextAfterPart1 = TextAfterPart1.Substring(First)
        End If

        Select Case TF.ULCase
            Case GData.GDeclaration.EFieldULCase.EFULClower
                TextAfterPart1 = TextAfterPart1.ToLower
            Case GData.GDeclaration.EFieldULCase.EFULCupper
                TextAfterPart1 = TextAfterPart1.ToUpper
            Case GData.GDeclaration.EFieldULCase.EFULCinitials
                ' Initials capitalise only the first character and lower the rest; a one-character
                ' or empty text is just upper-cased.
                If (TextAfterPart1.Length > 1) Then
                    TextAfterPart1 = TextAfterPart1.Substring(0, 1).ToUpper & TextAfterPart1.Substring(1).ToLower
                Else
                    TextAfterPart1 = TextAfterPart1.ToUpper
                End If
        End Select

        Return TextAfterPart1
    End Function

    ''' <summary>
    ''' Turns a field's InfoCode into one text print item and returns whether the field is
    ''' printable. There are three kinds. Fixed text is computed now from the catalog or
    ''' configuration and cut by FormatFixedText. A placeholder is left in the mask, some with a
    ''' date format from GetFormat. An attribute name is also added to PrintAttributes and to the
    ''' owner's list so GetAttributeValue can supply its value. Unmanaged codes log
    ''' ETextFieldNotManaged and return False, and an unlisted code returns False silently.
    ''' </summary>
    Private Function TranslateTextFieldEnum(catalogTMP As GTmpCatalog, ByRef PMI As GDTACommon.TextPrintMaskItem, TF As GData.GTextField, ByRef PrintAttributes As GGenericCollection(Of String), ByRef TicketPrintAttributes As GGenericCollection(Of String)) As Boolean
        Dim Result As Boolean
        Dim TextPlaceHolder As GDTACommon.TextPrintItemPlaceHolder = Nothing
        Dim TextFixText As GDTACommon.TextPrintItemFixText = Nothing
        Dim TextAttributeName As GDTACommon.TextPrintItemAttributeName = Nothing
        ' Each branch adds at most one item here, and every branch ends through the same
        ' assignment, which replaces PMI.TextPrintItems with this list.
        Dim NewPMI As New List(Of GDTACommon.TextPrintItem)
        Select Case TF.InfoCode

            ' Company code and name are read from the catalog at publish time and frozen as text
            ' in the mask.
            Case GData.GDeclaration.EInfoCode.InfoCompagnyCode
                TextFixText = New GDTACommon.TextPrintItemFixText()
                TextFixText.Text = FormatFixedText(TF, catalogTMP.Company.Code.Value)
                NewPMI.Add(TextFixText)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoCompagnyLabel
                TextFixText = New GDTACommon.TextPrintItemFixText()
                TextFixText.Text = FormatFixedText(TF, catalogTMP.Company.Name.Value)
                NewPMI.Add(TextFixText)
                Result = True

            ' Cashier and cash desk values are emitted as placeholders, so no catalog value is
            ' read for them here.
            Case GData.GDeclaration.EInfoCode.InfoCashierNumber
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.CashierNumber
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoCashierLabel
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.CashierName
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoCashDeskNumber
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.CashDeskNumber
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoCashDeskLabel
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.CashDeskName
                NewPMI.Add(TextPlaceHolder)
                Result = True

            ' The cash desk model code is read from the catalog and fixed in the text, like the
            ' company fields.
            Case GData.GDeclaration.EInfoCode.InfoCashDeskModelCode
                TextFixText = New GDTACommon.TextPrintItemFixText()
                TextFixText.Text = FormatFixedText(TF, catalogTMP.CashDeskModel.Code.Value)
                NewPMI.Add(TextFixText)
                Result = True

            ' InfoSellerCode maps to the TicketSellerName placeholder.
            Case GData.GDeclaration.EInfoCode.InfoSellerCode
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.TicketSellerName
                NewPMI.Add(TextPlaceHolder)
                Result = True

            ' Attribute cases all follow this pattern: the name is added to each collection only
            ' if absent, with the name as key and value, and the mask stores only the key.
            Case GData.GDeclaration.EInfoCode.InfoTicketCode

                If Not PrintAttributes.ExistItem("TicketCode") Then
                    PrintAttributes.Add("TicketCode", "TicketCode")
                End If

                If Not TicketPrintAttributes.ExistItem("TicketCode") Then
                    TicketPrintAttributes.Add("TicketCode", "TicketCode")
                End If
                TextAttributeName = New GDTACommon.TextPrintItemAttributeName
                TextAttributeName.AttributeKey = "TicketCode"
                NewPMI.Add(TextAttributeName)
                Result = True


            Case GData.GDeclaration.EInfoCode.InfoTicketLabel

                If Not PrintAttributes.ExistItem("TicketLabel") Then
                    PrintAttributes.Add("TicketLabel", "TicketLabel")
                End If

                If Not TicketPrintAttributes.ExistItem("TicketLabel") Then
                    TicketPrintAttributes.Add("TicketLabel", "TicketLabel")
                End If
                TextAttributeName = New GDTACommon.TextPrintItemAttributeName
                TextAttributeName.AttributeKey = "TicketLabel"
                NewPMI.Add(TextAttributeName)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoCustomerCode

                If Not PrintAttributes.ExistItem("CustomerType") Then
                    PrintAttributes.Add("CustomerType", "CustomerType")
                End If

                If Not TicketPrintAttributes.ExistItem("CustomerType") Then
                    TicketPrintAttributes.Add("CustomerType", "CustomerType")
                End If
                TextAttributeName = New GDTACommon.TextPrintItemAttributeName
                TextAttributeName.AttributeKey = "CustomerType"
                NewPMI.Add(TextAttributeName)
                Result = True


            Case GData.GDeclaration.EInfoCode.InfoCustomerLabel
                If Not PrintAttributes.ExistItem("CustomerTypeLabel") Then
                    PrintAttributes.Add("CustomerTypeLabel", "CustomerTypeLabel")
                End If

                If Not TicketPrintAttributes.ExistItem("CustomerTypeLabel") Then
                    TicketPrintAttributes.Add("CustomerTypeLabel", "CustomerTypeLabel")
                End If
                TextAttributeName = New GDTACommon.TextPrintItemAttributeName
                TextAttributeName.AttributeKey = "CustomerTypeLabel"
                NewPMI.Add(TextAttributeName)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoTtypeCode

                If Not PrintAttributes.ExistItem("TicketType") Then
                    PrintAttributes.Add("TicketType", "TicketType")
                End If

                If Not TicketPrintAttributes.ExistItem("TicketType") Then
                    TicketPrintAttributes.Add("TicketType", "TicketType")
                End If
                TextAttributeName = New GDTACommon.TextPrintItemAttributeName
                TextAttributeName.AttributeKey = "TicketType"
                NewPMI.Add(TextAttributeName)
                Result = True


            Case GData.GDeclaration.EInfoCode.InfoUnitTicketCode
                If Not PrintAttributes.ExistItem("UnitTicket") Then
                    PrintAttributes.Add("UnitTicket", "UnitTicket")
                End If

                If Not TicketPrintAttributes.ExistItem("UnitTicket") Then
                    TicketPrintAttributes.Add("UnitTicket", "UnitTicket")
                End If
                TextAttributeName = New GDTACommon.TextPrintItemAttributeName
                TextAttributeName.AttributeKey = "UnitTicket"
                NewPMI.Add(TextAttributeName)
                Result = True


            Case GData.GDeclaration.EInfoCode.InfoUseTicketCode
                If Not PrintAttributes.ExistItem("UseTicket") Then
                    PrintAttributes.Add("UseTicket", "UseTicket")
                End If

                If Not TicketPrintAttributes.ExistItem("UseTicket") Then
                    TicketPrintAttributes.Add("UseTicket", "UseTicket")
                End If
                TextAttributeName = New GDTACommon.TextPrintItemAttributeName
                TextAttributeName.AttributeKey = "UseTicket"
                NewPMI.Add(TextAttributeName)
                Result = True


            Case GData.GDeclaration.EInfoCode.InfoSaleQuantity
                ' Codes with no equivalent only log a warning naming the company, the format and a
                ' label for the value, and return False, so the field is left out of the mask.
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".SaleQuantity", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            Case GData.GDeclaration.EInfoCode.InfoNumTicket
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".NumTicket", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            ' Both total-amount codes share the OrderTotalPrice placeholder.
            Case GData.GDeclaration.EInfoCode.InfoTotalPriceAmountEURO, GData.GDeclaration.EInfoCode.InfoTotalPriceAmount
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.OrderTotalPrice
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoPermissionHourBegin
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.PermissionValidFrom
                ' The format string comes from the field's display format through GetFormat;
                ' without one GBDate.StringFormatOfDate is used.
                TextPlaceHolder.FormatString = GetFormat(TF.DisplayFormat)
                NewPMI.Add(TextPlaceHolder)
                Result = True


            Case GData.GDeclaration.EInfoCode.InfoPermissionHourEnd
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.PermissionValidTo
                TextPlaceHolder.FormatString = GetFormat(TF.DisplayFormat)
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoAccountingDate
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".AccountingDate", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False


            Case GData.GDeclaration.EInfoCode.InfoTicketDate
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.OrderDate
                TextPlaceHolder.FormatString = GetFormat(TF.DisplayFormat)
                NewPMI.Add(TextPlaceHolder)
                Result = True


            Case GData.GDeclaration.EInfoCode.InfoCurrentHour
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".CurrentHour", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            Case GData.GDeclaration.EInfoCode.InfoDayCode
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".DayCode", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False


            Case GData.GDeclaration.EInfoCode.InfoConversionSaleAmount
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".AmountEURO", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False


            Case GData.GDeclaration.EInfoCode.InfoTypeSale
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.PaymentType
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoTotalSaleAmount
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".PaymentAmount", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False


            Case GData.GDeclaration.EInfoCode.InfoTotalTaxSaleAmount
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".Tax", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False


            Case GData.GDeclaration.EInfoCode.InfoTotalTaxConversionSaleAmount
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".EuroTicketPrice", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            Case GData.GDeclaration.EInfoCode.InfoB2BUID

                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2BUID

                NewPMI.Add(TextPlaceHolder)
                Result = True


            Case GData.GDeclaration.EInfoCode.InfoStartDateTicket
                TextFixText = New GDTACommon.TextPrintItemFixText()
                ' The configured start date is formatted now with the field's display format, then
                ' cut and cased. The result is fixed text rather than a placeholder, and
                ' InfoEndDateTicket below works the same way with the end date.
                TextFixText.Text = FormatFixedText(TF, GDataGDGlobal_definst.GD.GDConfig.StartDate.FormatString(GetFormat(TF.DisplayFormat)))
                NewPMI.Add(TextFixText)
                Result = True


            Case GData.GDeclaration.EInfoCode.InfoEndDateTicket
                TextFixText = New GDTACommon.TextPrintItemFixText()
                TextFixText.Text = FormatFixedText(TF, GDataGDGlobal_definst.GD.GDConfig.EndDate.FormatString(GetFormat(TF.DisplayFormat)))
                NewPMI.Add(TextFixText)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoB2BName
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2BName
                NewPMI.Add(TextPlaceHolder)
                Result = True

            ' InfoUnitCode registers UnitLabel, so GetAttributeValue returns the unit's label
            ' rather than its code; InfoProductTypeCode below likewise registers ProductTypeLabel.
            Case GData.GDeclaration.EInfoCode.InfoUnitCode

                If Not PrintAttributes.ExistItem("UnitLabel") Then
                    PrintAttributes.Add("UnitLabel", "UnitLabel")
                End If

                If Not TicketPrintAttributes.ExistItem("UnitLabel") Then
                    TicketPrintAttributes.Add("UnitLabel", "UnitLabel")
                End If
                TextAttributeName = New GDTACommon.TextPrintItemAttributeName
                TextAttributeName.AttributeKey = "UnitLabel"
                NewPMI.Add(TextAttributeName)
                Result = True


            Case GData.GDeclaration.EInfoCode.InfoProductTypeCode

                If Not PrintAttributes.ExistItem("ProductTypeLabel") Then
                    PrintAttributes.Add("ProductTypeLabel", "ProductTypeLabel")
                End If

                If Not TicketPrintAttributes.ExistItem("ProductTypeLabel") Then
                    TicketPrintAttributes.Add("ProductTypeLabel", "ProductTypeLabel")
                End If
                TextAttributeName = New GDTACommon.TextPrintItemAttributeName
                TextAttributeName.AttributeKey = "ProductTypeLabel"
                NewPMI.Add(TextAttributeName)
                Result = True


            ' InfoTicketDateEnd maps to the same OrderDate placeholder as InfoTicketDate,
            ' differing only if the display formats differ.
            Case GData.GDeclaration.EInfoCode.InfoTicketDateEnd
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.OrderDate
                TextPlaceHolder.FormatString = GetFormat(TF.DisplayFormat)
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoTotalSaleAmountCur
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".CurPaymentAmount", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False


            Case GData.GDeclaration.EInfoCode.InfoPGCode

                If Not PrintAttributes.ExistItem("PriceGroupCode") Then
                    PrintAttributes.Add("PriceGroupCode", "PriceGroupCode")
                End If

                If Not TicketPrintAttributes.ExistItem("PriceGroupCode") Then
                    TicketPrintAttributes.Add("PriceGroupCode", "PriceGroupCode")
                End If
                TextAttributeName = New GDTACommon.TextPrintItemAttributeName
                TextAttributeName.AttributeKey = "PriceGroupCode"
                NewPMI.Add(TextAttributeName)
                Result = True


            Case GData.GDeclaration.EInfoCode.InfoPGLabel

                If Not PrintAttributes.ExistItem("PriceGroupLabel") Then
                    PrintAttributes.Add("PriceGroupLabel", "PriceGroupLabel")
                End If

                If Not TicketPrintAttributes.ExistItem("PriceGroupLabel") Then
                    TicketPrintAttributes.Add("PriceGroupLabel", "PriceGroupLabel")
                End If
                TextAttributeName = New GDTACommon.TextPrintItemAttributeName
                TextAttributeName.AttributeKey = "PriceGroupLabel"
                NewPMI.Add(TextAttributeName)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoPermissionSerialNumber
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.PermissionSerialNumber
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoVoucherNumber
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".Voucher", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            Case GData.GDeclaration.EInfoCode.InfonumTicketWTVA
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".TicketWithTVA", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            Case GData.GDeclaration.EInfoCode.InfonbTicketWTVA
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".QuantityWithTVA", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False


            Case GData.GDeclaration.EInfoCode.InfoLTTotalPriceAmountWTVA
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".AmountWithTVA", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False


            Case GData.GDeclaration.EInfoCode.InfoLTTotalPriceAmounEUROWTVA
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".AmountEUROWithTVA", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False


            Case GData.GDeclaration.EInfoCode.InfonumTicketWOTVA
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".TicketWithoutTVA", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            Case GData.GDeclaration.EInfoCode.InfonbTicketWOTVA
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".QuantityWithoutTVA", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            Case GData.GDeclaration.EInfoCode.InfoLTTotalPriceAmountWOTVA
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".AmountWithoutTVA", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False


            Case GData.GDeclaration.EInfoCode.InfoLTTotalPriceAmounEUROWOTVA
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".AmountEUROWithoutTVA", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False


            ' InfoLTTVACode and InfoLTPTVACode both give the ProductTaxRate placeholder, just as
            ' InfoPermissionSerialNumber and InfoLTPPermissionSerialNumber share
            ' PermissionSerialNumber.
            Case GData.GDeclaration.EInfoCode.InfoLTTVACode
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.ProductTaxRate
                NewPMI.Add(TextPlaceHolder)
                Result = True


            Case GData.GDeclaration.EInfoCode.InfonumTicketTVA
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".TotalTaxAmount", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False


            Case GData.GDeclaration.EInfoCode.InfonumTicketTVAEURO
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".TotalTaxAmountEURO", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False


            Case GData.GDeclaration.EInfoCode.InfoSiretCode
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".SiretCode", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False


            Case GData.GDeclaration.EInfoCode.InfoB2CUID
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2CIdentifier
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoB2CName
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2CLastName
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoB2CSurname
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2CFirstName
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoMainlyTicket
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".MainTicket", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            Case GData.GDeclaration.EInfoCode.InfoCardGroupLabel
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".CardGroupLabel", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            Case GData.GDeclaration.EInfoCode.InfoLoyaltyContractCode
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".LoyaltyContractCode", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            Case GData.GDeclaration.EInfoCode.InfoLoyaltyContractLabel
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".LoyaltyContractLabel", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            Case GData.GDeclaration.EInfoCode.InfoLoyaltyCardCreationDel
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".LoyaltyCardCreation", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            Case GData.GDeclaration.EInfoCode.InfoLoyaltyCardDelivery
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".LoyaltyCardDelivery", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            Case GData.GDeclaration.EInfoCode.InfoLoyaltyCardExpiration
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".LoyaltyCardExpiration", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            Case GData.GDeclaration.EInfoCode.InfoLoyaltyClientGuaranteeType
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".ClientGuaranteeType", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            Case GData.GDeclaration.EInfoCode.InfoLoyaltyClientGuarantee
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".ClientGuarantee", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            Case GData.GDeclaration.EInfoCode.InfoRayon
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".ClientTypeList", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            Case GData.GDeclaration.EInfoCode.InfoLTPPermissionSerialNumber
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.PermissionSerialNumber
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoLTPTVACode
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.ProductTaxRate
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoLTPUnitTTC
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.OrderItemUnitPrice
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoLTPUnitHT
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".ProductUnitPriceTaxAmount", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            Case GData.GDeclaration.EInfoCode.InfoLTPUnitDT
                InitWarning(GGlobal.EPublishMessages.ETextFieldNotManaged, TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & ".ProductUnitPriceTaxFree", System.Reflection.MethodBase.GetCurrentMethod.Name)
                Result = False

            ' Validity is an attribute whose value GetAttributeValue builds from the unit code and
            ' usage, whereas InfoValidityCode below is a ValidityCategory placeholder.
            Case GData.GDeclaration.EInfoCode.InfoValidity

                If Not PrintAttributes.ExistItem("Validity") Then
                    PrintAttributes.Add("Validity", "Validity")
                End If

                If Not TicketPrintAttributes.ExistItem("Validity") Then
                    TicketPrintAttributes.Add("Validity", "Validity")
                End If
                TextAttributeName = New GDTACommon.TextPrintItemAttributeName
                TextAttributeName.AttributeKey = "Validity"
                NewPMI.Add(TextAttributeName)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoValidityCode
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.ValidityCategory
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoB2BAddressLine1
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2BAddress1stLine
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoB2BAddressLine2
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2BAddress2ndLine
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoB2BAddressLine3
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2BAddress3rdLine
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoB2BCity
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2BCity
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoB2BZipCode
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2BZipCode
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoB2BCountryCode
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2BCountryCode
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoB2CAddressLine1
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2CAddress1stLine
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoB2CAddressLine2
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2CAddress2ndLine
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoB2CAddressLine3
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2CAddress3rdLine
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoB2CAddressLine4
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2CAddress4thLine
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoB2CBirthDate
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2CBirthDate
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoB2CCity
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2CCity
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoB2CZipCode
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2CZipCode
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoB2CTitle
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2CTitle
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoB2CNationalityCode
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2CNationality
                NewPMI.Add(TextPlaceHolder)
                Result = True

            Case GData.GDeclaration.EInfoCode.InfoB2CCountryCode
                TextPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                TextPlaceHolder.PlaceHolder = GDTACommon.TextPlaceHolderEnum.B2CCountryCode
                NewPMI.Add(TextPlaceHolder)
                Result = True

        End Select
        ' Replaces the item's previous contents; MapTextField and MapLTextField take care of
        ' keeping them.
        PMI.TextPrintItems = NewPMI.ToArray()
        Return Result
    End Function

    Private Function MapTextField(ByRef tpg As GTmpTicketPriceGroup, catalogTMP As GTmpCatalog, ByVal PF As GData.GPrintingFormat,
                                  ByVal TF As GData.GTextField, ByVal languageList As List(Of GSupportedLanguage),
                                  ByRef PMI As GDTACommon.TextPrintMaskItem, ByRef PrintAttributes As GGenericCollection(Of String),
                                  ByRef PrintMasks As List(Of GDTACommon.PrintMask)) As Boolean

        'Cette méthode me paraît être un traitement pour la relecture d'un print mask déjà créé.
        'Comme les pm ne sont plus créés avec des champs vides, on ne peut plus avoir de champ lien ticket
        'ou lien ligne ticket ici.

        Dim Result As Boolean
        Dim LinkedTicketField As GDTACommon.TextPrintItemAttributeName = Nothing
        Dim TextFixText As GDTACommon.TextPrintItemFixText = Nothing
        Dim NewPMI As New List(Of GDTACommon.TextPrintItem)

        ' The field kinds are tried in a fixed order, so a field with an InfoCode is handled as
        ' such even if it also names MoreInfo, Ticket or Info values. The owner list passed for
        ' attribute names is the price group's.
        If TF.InfoCode <> GData.GDeclaration.EInfoCode.InfoNone Then
            Result = TranslateTextFieldEnum(catalogTMP, PMI, TF, PrintAttributes, tpg.PrintAttributes)
        ElseIf TF.MoreInfo_Code.Value <> "" Then

            ' CTNUM with a ticket info type picks a data-carrier placeholder. An unlisted type
            ' falls back to the attribute key used by every other MoreInfo code.
            If TF.MoreInfo_Code.Value = "CTNUM" AndAlso
                TF.TicketInfoType <> GData.GDeclaration.ETicketInfoType.ITNone Then

                ' One placeholder object is created up front, and only the branches that use it
                ' add it to NewPMI.
                Dim PlaceHolderField As GDTACommon.TextPrintItemPlaceHolder = New GDTACommon.TextPrintItemPlaceHolder()
                Select Case TF.TicketInfoType

                    Case GData.GDeclaration.ETicketInfoType.ITDataCarrierChipId
                        PlaceHolderField.PlaceHolder = GDTACommon.TextPlaceHolderEnum.DataCarrierChipId
                        NewPMI.Add(PlaceHolderField)

                    Case GData.GDeclaration.ETicketInfoType.ITDataCarrierSerialNumber
                        PlaceHolderField.PlaceHolder = GDTACommon.TextPlaceHolderEnum.DataCarrierSerialNumber
                        NewPMI.Add(PlaceHolderField)

                    Case GData.GDeclaration.ETicketInfoType.ITDataCarrierLuhnNumber
                        PlaceHolderField.PlaceHolder = GDTACommon.TextPlaceHolderEnum.DataCarrierLuhnNumber
                        NewPMI.Add(PlaceHolderField)
                    Case Else
                        LinkedTicketField = New GDTACommon.TextPrintItemAttributeName()
                        ' The key is the MoreInfo company code and code joined by a dash, for
                        ' instance "C1-CTNUM". Unlike InfoCode attributes, it is not added to
                        ' PrintAttributes here.
                        LinkedTicketField.AttributeKey = TF.MoreInfo_CompanyCode.Value & "-" & TF.MoreInfo_Code.Value

                        NewPMI.Add(LinkedTicketField)
                End Select
            Else
                LinkedTicketField = New GDTACommon.TextPrintItemAttributeName()
                LinkedTicketField.AttributeKey = TF.MoreInfo_CompanyCode.Value & "-" & TF.MoreInfo_Code.Value

                NewPMI.Add(LinkedTicketField)
            End If

            ' Every MoreInfo field is accepted, whichever branch built its item.
            Result = True

        ElseIf TF.Ticket_Code.Value <> "" Then

            'Ici on est en création on doit vérifier si le linkedticket existe.
            LinkedTicketPrintMask(catalogTMP, tpg, PF, TF, languageList, PrintMasks)
            ' False keeps the field out of this mask, even when LinkedTicketPrintMask has just
            ' added a separate mask for it.
            Result = False

        ElseIf TF.Info.Value <> "" AndAlso TF.Advert_Code.Value = "" Then
            ' Fixed text comes from Info only when no Advert_Code is set; a field with both, or
            ' with none of the four values, returns False.
            TextFixText = New GDTACommon.TextPrintItemFixText()
            TextFixText.Text = FormatFixedText(TF, TF.Info.Value)
            NewPMI.Add(TextFixText)
            Result = True

        End If

        If PMI.TextPrintItems IsNot Nothing Then NewPMI.AddRange(PMI.TextPrintItems)

        ' The final array is the new item, if any, followed by whatever PMI held before.
        PMI.TextPrintItems = NewPMI.ToArray()

        Return Result
    End Function

    'Fonction qui mappe les champs textes de la ligne ticket.
    Private Function MapLTextField(ByRef lt As GTmpLinkedTicket, catalogTMP As GTmpCatalog,
                                  ByVal TF As GData.GTextField, ByVal languageList As List(Of GSupportedLanguage), ByRef PMI As GDTACommon.TextPrintMaskItem,
                                   ByRef PrintAttributes As GGenericCollection(Of String), ByRef PrintMasks As List(Of GDTACommon.PrintMask)) As Boolean

        ' Follows the order of MapTextField, but without the CTNUM placeholders or the
        ' linked-ticket branch. InfoCode attribute names go to the linked ticket's
        ' LPrintAttributes, any MoreInfo_Code becomes a company-code attribute key, and Info
        ' becomes fixed text. A field that only names a Ticket_Code returns False.
        Dim Result As Boolean
        Dim LinkedTicketField As GDTACommon.TextPrintItemAttributeName = Nothing
        Dim TextFixText As GDTACommon.TextPrintItemFixText = Nothing

        Dim NewPMI As New List(Of GDTACommon.TextPrintItem)

        If TF.InfoCode <> GData.GDeclaration.EInfoCode.InfoNone Then
            Result = TranslateTextFieldEnum(catalogTMP, PMI, TF, PrintAttributes, lt.LPrintAttributes)

        ElseIf TF.MoreInfo_Code.Value <> "" Then

            LinkedTicketField = New GDTACommon.TextPrintItemAttributeName()

            LinkedTicketField.AttributeKey = TF.MoreInfo_CompanyCode.Value & "-" & TF.MoreInfo_Code.Value

            NewPMI.Add(LinkedTicketField)
            Result = True

        ElseIf TF.Info.Value <> "" AndAlso TF.Advert_Code.Value = "" Then
            TextFixText = New GDTACommon.TextPrintItemFixText()
            TextFixText.Text = FormatFixedText(TF, TF.Info.Value)
            NewPMI.Add(TextFixText)
            Result = True

        End If

        If PMI.TextPrintItems IsNot Nothing Then NewPMI.AddRange(PMI.TextPrintItems)
        PMI.TextPrintItems = NewPMI.ToArray()

        Return Result
    End Function

    ''' <summary>
    ''' For a field showing a linked ticket's code, label or type, finds the price group's linked
    ''' ticket that is issued on the same ticket and matches company, code and minimum unit. It then
    ''' publishes a mask whose single item holds that value. Nothing happens when no linked ticket
    ''' matches, when the info type is not one of those three, or when the product type cannot be
    ''' found.
    ''' </summary>
    Private Sub LinkedTicketPrintMask(catalogTMP As GTmpCatalog, ByRef tpg As GTmpTicketPriceGroup, ByVal pf As GData.GPrintingFormat, TF As GData.GTextField, ByVal languageList As List(Of GSupportedLanguage), ByRef PrintMasks As List(Of GDTACommon.PrintMask))

        ' Fields without a ticket info type produce nothing.
        If TF.TicketInfoType <> GData.GDeclaration.ETicketInfoType.ITNone Then

            Dim LinkedTicket As GTmpLinkedTicket = Nothing

            For Each lt As GTmpLinkedTicket In tpg.LinkedTicketList
                If lt.CompanyCode.Value = TF.Ticket_CompanyCode.Value And lt.IssueOnSameTicket AndAlso lt.Code.Value = TF.Ticket_Code.Value AndAlso lt.MinUnit = TF.Ticket_MinUnit.Value Then
                    LinkedTicket = lt
                    Exit For

                End If
            Next

            'S'il y a un champ lien on cree une lignefeuille fictive

            If LinkedTicket IsNot Nothing Then

                Dim LtField As GDTACommon.TextPrintItemFixText = New GDTACommon.TextPrintItemFixText()

                Select Case TF.TicketInfoType

                    Case GData.GDeclaration.ETicketInfoType.ITLinkedTicketCode
                        ' The code text appends the usage to the code, so code LT with usage 2
                        ' gives "LT2".
                        LtField.Text = LinkedTicket.Code.Value & CStr(LinkedTicket.Usage)

                    Case GData.GDeclaration.ETicketInfoType.ITLinkedTicketLabel
                        LtField.Text = LinkedTicket.Label.Value

                    Case GData.GDeclaration.ETicketInfoType.ITLinkedTicketType
                        Dim PType As New GData.GProductType
                        ' If the product type lookup fails, no mask and no map id are created for
                        ' this field.
                        If Not GDataGDGlobal_definst.GD.FindProductType(LinkedTicket.ProductType_CompanyCode, LinkedTicket.ProductType_Code, PType) Then
                            Exit Sub
                        End If

                        LtField.Text = PType.Label.Value

                    Case Else
                        Exit Sub
                End Select

                'Test s'il faut créer la ligne feuille
                Dim ModifStop As Boolean = False
                ' The id joins the field's company and format code with the linked ticket's
                ' company and its code plus usage. For instance "C1", "PF1", "C1", "LT" and usage
                ' 2 give "C1-PF1-C1-LT2", so each format and linked-ticket pairing is built only
                ' once across all calls.
                Dim SearchedPM As String = TF.CompanyCode.Value & "-" & TF.PrintingFormat_Code.Value & "-" &
                                           LinkedTicket.CompanyCode.Value & "-" &
                                           LinkedTicket.Code.Value & CStr(LinkedTicket.Usage)

                For Each pmExist As GDTACommon.PrintMask In PrintMasks
                    If pmExist.Id = SearchedPM Then
                        ModifStop = True
                    End If
                Next

                If Not ModifStop Then

                    Dim PM As New GDTACommon.PrintMask
                    PM.Id = SearchedPM

                    ' The mask is sized like its format, with Width from YDim and Height from
                    ' XDim, and its name in every language is the id itself.
                    PM.Width = pf.YDim

                    PM.Height = pf.XDim

                    Dim loLocalizedTextList As New List(Of GDTACommon.LocalizedText)

                    For Each SupportedLanguage As GSupportedLanguage In languageList
                        loLocalizedTextList.Add(New GDTACommon.LocalizedText(GGlobal.GetDTALanguageCode(SupportedLanguage.LanguageCode), SearchedPM))
                    Next

                    PM.Name = loLocalizedTextList.ToArray()

                    Dim PMITicket As New GDTACommon.TextPrintMaskItem()
                    ' TranslateTextProperties places the single item where the field sits on the
                    ' main format.
                    TranslateTextProperties(pf, TF, PMITicket)
                    PMITicket.TextPrintItems = New GDTACommon.TextPrintItem() {LtField}

                    PM.PrintMaskItems = New GDTACommon.PrintMaskItem() {PMITicket}

                    PrintMasks.Add(PM)

                End If

                'Remplissage de la collection de media
                If Not LinkedTicket.LPrintMaskIds.ExistItem(SearchedPM) Then
                    Dim LT_MA_ID As New GPrintmaskMapId(SearchedPM, pf.OPOSUsage)

                    If Not catalogTMP.MediaList.ExistItem(LT_MA_ID.MediaId) Then
                        catalogTMP.MediaList.Add(LT_MA_ID.MediaId, LT_MA_ID.MediaId)
                    End If
                    LinkedTicket.LPrintMaskIds.Add(LT_MA_ID, SearchedPM)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Update-path counterpart of MapTextField for masks that already exist. It registers on the
    ''' price group the attribute names the field would use, mirroring the attribute cases of
    ''' TranslateTextFieldEnum, and makes sure linked-ticket masks and map ids exist. It changes
    ''' neither PrintAttributes nor the mask. Result is never set to True, so it returns False, and
    ''' callers overwrite it at once.
    ''' </summary>
    Private Function SetPrintValue(catalogTMP As GTmpCatalog, ByRef tpg As GTmpTicketPriceGroup, ByVal PF As GData.GPrintingFormat,
                                  ByVal TF As GData.GTextField, ByVal languageList As List(Of GSupportedLanguage),
                                  ByRef PrintMasks As List(Of GDTACommon.PrintMask)) As Boolean

        Dim Result As Boolean
        If TF.InfoCode <> GData.GDeclaration.EInfoCode.InfoNone Then

            Select Case TF.InfoCode
                ' These two codes are matched explicitly and do nothing, like every code that has
                ' no attribute.
                Case GData.GDeclaration.EInfoCode.InfoTicketDateEnd, GData.GDeclaration.EInfoCode.InfoTotalSaleAmountCur
                Case GData.GDeclaration.EInfoCode.InfoTicketCode
                    If Not tpg.PrintAttributes.ExistItem("TicketCode") Then tpg.PrintAttributes.Add("TicketCode", "TicketCode")

                Case GData.GDeclaration.EInfoCode.InfoTicketLabel
                    If Not tpg.PrintAttributes.ExistItem("TicketLabel") Then tpg.PrintAttributes.Add("TicketLabel", "TicketLabel")

                Case GData.GDeclaration.EInfoCode.InfoCustomerCode

                    If Not tpg.PrintAttributes.ExistItem("CustomerType") Then
                        tpg.PrintAttributes.Add("CustomerType", "CustomerType")
                    End If

                Case GData.GDeclaration.EInfoCode.InfoCustomerLabel
                    If Not tpg.PrintAttributes.ExistItem("CustomerTypeLabel") Then
                        tpg.PrintAttributes.Add("CustomerTypeLabel", "CustomerTypeLabel")
                    End If

                Case GData.GDeclaration.EInfoCode.InfoTtypeCode

                    If Not tpg.PrintAttributes.ExistItem("TicketType") Then
                        tpg.PrintAttributes.Add("TicketType", "TicketType")
                    End If

                Case GData.GDeclaration.EInfoCode.InfoUnitTicketCode
                    If Not tpg.PrintAttributes.ExistItem("UnitTicket") Then
                        tpg.PrintAttributes.Add("UnitTicket", "UnitTicket")
                    End If

                Case GData.GDeclaration.EInfoCode.InfoUseTicketCode
                    If Not tpg.PrintAttributes.ExistItem("UseTicket") Then
                        tpg.PrintAttributes.Add("UseTicket", "UseTicket")
                    End If
                Case GData.GDeclaration.EInfoCode.InfoUnitCode

                    If Not tpg.PrintAttributes.ExistItem("UnitLabel") Then
                        tpg.PrintAttributes.Add("UnitLabel", "UnitLabel")
                    End If
                Case GData.GDeclaration.EInfoCode.InfoProductTypeCode

                    If Not tpg.PrintAttributes.ExistItem("ProductTypeLabel") Then
                        tpg.PrintAttributes.Add("ProductTypeLabel", "ProductTypeLabel")
                    End If
                Case GData.GDeclaration.EInfoCode.InfoPGCode

                    If Not tpg.PrintAttributes.ExistItem("PriceGroupCode") Then
                        tpg.PrintAttributes.Add("PriceGroupCode", "PriceGroupCode")
                    End If
                Case GData.GDeclaration.EInfoCode.InfoPGLabel

                    If Not tpg.PrintAttributes.ExistItem("PriceGroupLabel") Then
                        tpg.PrintAttributes.Add("PriceGroupLabel", "PriceGroupLabel")
                    End If

                Case GData.GDeclaration.EInfoCode.InfoValidity

                    If Not tpg.PrintAttributes.ExistItem("Validity") Then
                        tpg.PrintAttributes.Add("Validity", "Validity")
                    End If


            End Select
        ElseIf TF.Ticket_Code.Value <> "" Then

            ' Runs the same lookup as at creation, so a reused format still creates or links the
            ' linked-ticket mask for this price group.
            LinkedTicketPrintMask(catalogTMP, tpg, PF, TF, languageList, PrintMasks)
            Result = False

        End If

        Return Result
    End Function

    ''' <summary>
    ''' Resolves an attribute name registered during publishing to its value for a price group,
    ''' wrapped as a StringAttributeValue. Codes and labels come from the ticket or price group.
    ''' Customer type, unit and product type labels are looked up and stay empty when not found. An
    ''' unknown name gives an empty string.
    ''' </summary>
    Friend Function GetAttributeValue(printingAttribute As String, tpg As GTmpTicketPriceGroup) As GDTACommon.StringAttributeValue

        Dim Result As String = String.Empty

        Select Case printingAttribute
            Case "TicketCode"
                Result = tpg.Ticket.Code.Value
            Case "TicketLabel"
                Result = tpg.Ticket.Label.Value
            Case "CustomerType"
                Result = tpg.Ticket.CustomerType_Code.Value
            Case "CustomerTypeLabel"
                Dim CusType As New GData.GCustomerType

                If GDataGDGlobal_definst.GD.FindCustomerType(tpg.Ticket.CustomerType_CompanyCode, tpg.Ticket.CustomerType_Code, CusType) Then
                    Result = CusType.Label.Value
                End If
            Case "TicketType"
                ' TType and Usage are converted to strings implicitly on assignment.
                Result = tpg.Ticket.TType
            Case "UnitTicket"
                Result = tpg.Ticket.Unit_Code.Value
            Case "UseTicket"
                Result = tpg.Ticket.Usage
            Case "UnitLabel"
                Dim UType As New GData.GUnit
                If GDataGDGlobal_definst.GD.FindUnit(tpg.Ticket.Unit_CompanyCode, tpg.Ticket.Unit_Code, UType) Then
                    Result = UType.Label.Value

                End If
            Case "ProductTypeLabel"
                Dim PType As New GData.GProductType
                If GDataGDGlobal_definst.GD.FindProductType(tpg.Ticket.ProductType_CompanyCode, tpg.Ticket.ProductType_Code, PType) Then
                    Result = PType.Label.Value
                End If


            Case "PriceGroupCode"
                Result = tpg.PriceGroup.Code.Value
            Case "PriceGroupLabel"
                Result = tpg.PriceGroup.Label.Value


            Case "Validity"
                ' Validity joins the unit code and the usage, so unit J with usage 3 gives "J3".
                Result = tpg.Ticket.Unit_Code.Value & tpg.Ticket.Usage.ToString

        End Select


        Return New GDTACommon.StringAttributeValue(Result)
    End Function

    ''' <summary>
    ''' Maps a field display format to a .NET custom date and time format string. EFDFNone and any
    ''' unlisted value fall back to GBDate.StringFormatOfDate.
    ''' </summary>
    Private Function GetFormat(ByVal DisplayFormat As GData.GDeclaration.EFieldDisplayFormat) As String


        If DisplayFormat <> GData.GDeclaration.EFieldDisplayFormat.EFDFNone Then

            Select Case DisplayFormat

                Case GData.GDeclaration.EFieldDisplayFormat.EFDFShortWeekDay
                    Return "ddd"
                Case GData.GDeclaration.EFieldDisplayFormat.EFDFShortDayMonthCourt
                    Return "dd MMM"
                Case GData.GDeclaration.EFieldDisplayFormat.EFDFShortMonthCourt
                    Return "MMM"
                Case GData.GDeclaration.EFieldDisplayFormat.EFDFShortMonthYearCourt
                    Return "MMM yyyy"
                Case GData.GDeclaration.EFieldDisplayFormat.EFDFYear
                    Return "yyyy"
                Case GData.GDeclaration.EFieldDisplayFormat.EFDFFullDayMonthCourtYear
                    Return "ddd d MMM yyyy"
                Case GData.GDeclaration.EFieldDisplayFormat.EFDFShortDateLong
                    Return "dd/MM/yyyy"
                Case GData.GDeclaration.EFieldDisplayFormat.EFDFShortDateCourt
                    Return "dd/MM/yy"
                Case GData.GDeclaration.EFieldDisplayFormat.EFDFHourLong
                    Return "HH:mm:ss"
                Case GData.GDeclaration.EFieldDisplayFormat.EFDFHourAMPMLong
                    Return "hh:mm:ss tt"
                Case GData.GDeclaration.EFieldDisplayFormat.EFDFHourCourt
                    Return "HH:mm"
                Case GData.GDeclaration.EFieldDisplayFormat.EFDFShortMonthYear
                    Return "MMM yy"


                Case GData.GDeclaration.EFieldDisplayFormat.EFDFShortYear
                    Return "yy"
                Case GData.GDeclaration.EFieldDisplayFormat.EFDFFullDayMonthYear
                    Return "dddd d MMM yyyy"
                Case GData.GDeclaration.EFieldDisplayFormat.EFDFFullWeekDay
                    Return "dddd"
                Case GData.GDeclaration.EFieldDisplayFormat.EFDFFullMonth
                    Return "MMMM"

                Case GData.GDeclaration.EFieldDisplayFormat.EFDFShortDateMonth
                    Return "dd MMM yy"

                Case GData.GDeclaration.EFieldDisplayFormat.EFDFAccountDate1
                    Return "yyyy-MM-dd"
                Case GData.GDeclaration.EFieldDisplayFormat.EFDFAccountDate2
                    ' The colons are escaped, so they print literally rather than as the culture's
                    ' time separator; the T is not a format specifier and is copied as is.
                    Return "yyyy-MM-ddTHH\:mm\:ss"
                Case Else
                    Return GBasic.GBDate.StringFormatOfDate


            End Select

        End If

        ' Reached only for EFDFNone; the Case Else above returns the same default for unlisted
        ' values.
        Return GBasic.GBDate.StringFormatOfDate
    End Function

    ''' <summary>
    ''' Tags every error with this module's name and the calling method, which callers pass from
    ''' MethodBase.GetCurrentMethod.
    ''' </summary>
    Private Sub InitError(ByVal errNum As GGlobal.EPublishMessages, ByVal Info As String, ByVal methodName As String)

        GGlobal.InitError(errNum, Info, "MPrinting", methodName)

    End Sub

    ''' <summary>
    ''' Same tagging for warnings, which unlike errors do not stop PublishPrintMask.
    ''' </summary>
    Private Sub InitWarning(ByVal errNum As GGlobal.EPublishMessages, ByVal Info As String, ByVal methodName As String)

        GGlobal.InitWarning(errNum, Info, "MPrinting", methodName)
    End Sub

End Module
