Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The program's images and icons (menu, toolbar and ribbon images, window icons, textures),
    ''' read from Resources.resx; each is a blank placeholder.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("DorveVo.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property CSiBridgeOrb() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CSiBridgeOrb"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CSiHelp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CSiHelp"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Company_Logo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Company_Logo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gold7() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Gold7"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sap2k1() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Sap2k1"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Steel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Steel"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ZenleLixBridge() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ZenleLixBridge"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property conc() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("conc"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property m1x() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("m1x"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property m2x() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("m2x"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miAddDefaultCombinations32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miAddDefaultCombinations32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miAdvancedReportWriter32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miAdvancedReportWriter32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miAnalysisOptions32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miAnalysisOptions32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miAnalyze32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miAnalyze32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miAssign32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miAssign32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miAssignAreas32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miAssignAreas32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miAssignFrames32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miAssignFrames32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miAssignJoints32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miAssignJoints32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miAssignLoad32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miAssignLoad32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miAssignLoadAreas32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miAssignLoadAreas32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miAssignLoadFrames32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miAssignLoadFrames32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miAssignLoadJoints32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miAssignLoadJoints32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBatchFiles() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBatchFiles"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeAbutment16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeAbutment16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeBearing16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeBearing16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeBent16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeBent16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeDeckSection16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeDeckSection16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeDiaphragm16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeDiaphragm16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeFoundationSpring16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeFoundationSpring16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeLanes32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeLanes32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeLayoutLine32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeLayoutLine32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeLayoutLinePreferences32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeLayoutLinePreferences32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeObject32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeObject32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeObjectAbutment16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeObjectAbutment16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeObjectAutoUpdate32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeObjectAutoUpdate32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeObjectBent16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeObjectBent16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeObjectDiaphragm16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeObjectDiaphragm16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeObjectGirderRebar32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeObjectGirderRebar32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeObjectGroup32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeObjectGroup32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeObjectHinge16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeObjectHinge16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeObjectLoads32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeObjectLoads32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeObjectSpan32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeObjectSpan32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeObjectSpanItem32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeObjectSpanItem32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeObjectSuperelevation32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeObjectSuperelevation32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeObjectSupport32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeObjectSupport32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeObjectTendons32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeObjectTendons32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeObjectUpdate32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeObjectUpdate32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeObjectUserPoints16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeObjectUserPoints16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeParametricVariation16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeParametricVariation16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeResponse32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeResponse32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeRestrainer16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeRestrainer16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeSubstructure32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeSubstructure32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeSuperstructure32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeSuperstructure32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miBridgeWizard32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miBridgeWizard32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miCableProperty16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miCableProperty16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miCheckBox16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miCheckBox16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miClearSelection16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miClearSelection16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miConvertCombos32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miConvertCombos32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miCreateReport32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miCreateReport32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miDefine32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miDefine32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miDeselect32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miDeselect32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miDisplay32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miDisplay32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miDraw32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miDraw32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miDrawFrame16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miDrawFrame16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miDrawOneJointLink16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miDrawOneJointLink16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miDrawPolyArea16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miDrawPolyArea16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miDrawRectangularArea16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miDrawRectangularArea16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miDrawSpecialJoint16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miDrawSpecialJoint16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miDrawTwoJointLink16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miDrawTwoJointLink16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miEdit32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miEdit32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miEditAreas32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miEditAreas32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miEditInteractiveDatabaseEditing16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miEditInteractiveDatabaseEditing16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miEditLines32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miEditLines32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miEditPoints32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miEditPoints32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miExport32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miExport32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miExportAccess32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miExportAccess32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miExportAutoCadDXF32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miExportAutoCadDXF32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miExportCIS232() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miExportCIS232"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miExportExcel32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miExportExcel32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miExportIFC32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miExportIFC32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miExportIGES32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miExportIGES32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miExportPerform3DStructure32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miExportPerform3DStructure32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miExportPerform3DText32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miExportPerform3DText32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miExportSDNF32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miExportSDNF32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miExportText32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miExportText32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miFrameDesign32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miFrameDesign32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miFrameDesignConcrete32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miFrameDesignConcrete32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miFrameDesignSteel32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miFrameDesignSteel32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miFrameSection() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miFrameSection"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miFrameSectionProperty16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miFrameSectionProperty16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miFunction32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miFunction32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miFunctionResponseSpectrum16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miFunctionResponseSpectrum16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miFunctionTimeHistory16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miFunctionTimeHistory16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miGetPreviousSelection16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miGetPreviousSelection16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miImport32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miImport32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miImportAccess32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miImportAccess32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miImportAutoCadDXF32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miImportAutoCadDXF32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miImportCIS232() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miImportCIS232"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miImportExcel32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miImportExcel32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miImportIFC32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miImportIFC32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miImportIGES32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miImportIGES32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miImportLandXML32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miImportLandXML32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miImportNastran32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miImportNastran32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miImportSDB32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miImportSDB32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miImportSDNF32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miImportSDNF32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miImportSTAAD32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miImportSTAAD32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miImportStruCad32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miImportStruCad32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miImportText32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miImportText32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miInvertSelection16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miInvertSelection16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miInvertViewSelection16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miInvertViewSelection16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemBridgeAbutment() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemBridgeAbutment"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemBridgeBearing() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemBridgeBearing"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemBridgeBent() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemBridgeBent"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemBridgeDeckSection() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemBridgeDeckSection"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemBridgeDiaphragm() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemBridgeDiaphragm"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemBridgeFoundationSpring() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemBridgeFoundationSpring"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemBridgeLanes() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemBridgeLanes"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemBridgeLayoutLine() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemBridgeLayoutLine"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemBridgeObject() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemBridgeObject"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemBridgeParametricVariation() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemBridgeParametricVariation"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemBridgeRestrainer() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemBridgeRestrainer"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemCableProperty() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemCableProperty"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemCopy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemCopy"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemDefineAreaLoad() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemDefineAreaLoad"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemDefineLineLoad() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemDefineLineLoad"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemDefinePointLoad() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemDefinePointLoad"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemDefineTemperatureGradient() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemDefineTemperatureGradient"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemDelete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemDelete"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemFrameSection() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemFrameSection"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemFunctionResponseSpectrum() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemFunctionResponseSpectrum"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemFunctionTimeHistory() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemFunctionTimeHistory"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemLinkProperty() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemLinkProperty"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemLoadCase() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemLoadCase"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemLoadCombination() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemLoadCombination"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemMaterial() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemMaterial"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemModify() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemModify"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemNew() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemNew"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemTendonProperty() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemTendonProperty"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemVehicle() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemVehicle"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miItemVehicleClass() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miItemVehicleClass"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miLanguage32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miLanguage32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miLanguageChinese32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miLanguageChinese32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miLanguageEnglish32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miLanguageEnglish32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miLastRunDetails32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miLastRunDetails32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miLinkProperty16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miLinkProperty16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miLoadCase32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miLoadCase32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miLoadCombination32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miLoadCombination32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miLoadDefinitionArea16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miLoadDefinitionArea16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miLoadDefinitionLine16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miLoadDefinitionLine16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miLoadDefinitionPoint16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miLoadDefinitionPoint16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miLoadDefinitionTemperature16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miLoadDefinitionTemperature16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miLoadPattern32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miLoadPattern32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miLoadRatingPreferences32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miLoadRatingPreferences32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miLoadRatingRequests32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miLoadRatingRequests32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miLoadRatingRun32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miLoadRatingRun32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miLoads32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miLoads32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miMaterial16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miMaterial16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miModelLocked16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miModelLocked16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miModelLocked32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miModelLocked32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miModelUnlocked16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miModelUnlocked16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miModelUnlocked32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miModelUnlocked32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miModifyGeometry32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miModifyGeometry32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miMoveDownInList16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miMoveDownInList16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miMoveUpInList16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miMoveUpInList16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miNamedDisplay32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miNamedDisplay32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miNew32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miNew32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miNewModel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miNewModel"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miObjectShrinkToggle16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miObjectShrinkToggle16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miOpen() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miOpen"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miOpen32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miOpen32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miOptimize32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miOptimize32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miPan16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miPan16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miPan4() As Byte()
            Get
                Return CType(ResourceManager.GetObject("miPan4"), Byte())
            End Get
        End Property

        Friend ReadOnly Property miPerspectiveToggle16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miPerspectiveToggle16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miPictures32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miPictures32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miPicturesBitmapCurrentWindowWithTitlebar32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miPicturesBitmapCurrentWindowWithTitlebar32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miPicturesBitmapCurrentWindowWithoutTitlebar32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miPicturesBitmapCurrentWindowWithoutTitlebar32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miPicturesBitmapEntireScreen32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miPicturesBitmapEntireScreen32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miPicturesBitmapMainWindow32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miPicturesBitmapMainWindow32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miPicturesMetafile32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miPicturesMetafile32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miPicturesVideoCyclic32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miPicturesVideoCyclic32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miPicturesVideoMultistep32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miPicturesVideoMultistep32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miPrint32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miPrint32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miPrintGraphics16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miPrintGraphics16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miPrintGraphics32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miPrintGraphics32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miPrintSetup32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miPrintSetup32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miPrintTables32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miPrintTables32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miProperties32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miProperties32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miQuickDrawAreas16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miQuickDrawAreas16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miQuickDrawBraces16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miQuickDrawBraces16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miQuickDrawFrame16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miQuickDrawFrame16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miQuickDrawSecondaryBeams16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miQuickDrawSecondaryBeams16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miRebarSizes16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miRebarSizes16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miRedo16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miRedo16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miRefreshView16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miRefreshView16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miRefreshWindow16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miRefreshWindow16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miRemoveSelectionFromView16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miRemoveSelectionFromView16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miReport32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miReport32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miReportSetup32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miReportSetup32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miResetGeometry32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miResetGeometry32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miRestoreFullView16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miRestoreFullView16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miRestorePreviousSelectionToView16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miRestorePreviousSelectionToView16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miRestorePreviousZoom16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miRestorePreviousZoom16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miRotate() As Byte()
            Get
                Return CType(ResourceManager.GetObject("miRotate"), Byte())
            End Get
        End Property

        Friend ReadOnly Property miRotate3DView16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miRotate3DView16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miRubberbandZoom16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miRubberbandZoom16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miRunAnalysis16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miRunAnalysis16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miRunAnalysis32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miRunAnalysis32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSave() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSave"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSave16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSave16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSave32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSave32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSaveAs32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSaveAs32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSaveNamedDisplay16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSaveNamedDisplay16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miScheduleStages32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miScheduleStages32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSeismicDesignPreferences32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSeismicDesignPreferences32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSeismicDesignRequests32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSeismicDesignRequests32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSeismicReport32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSeismicReport32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSeismicRunDesign32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSeismicRunDesign32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelect32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelect32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectAll16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectAll16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectAreaSectionProperties16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectAreaSectionProperties16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectAssignments16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectAssignments16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectCableProperties16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectCableProperties16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectCoordSpec3DBox16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectCoordSpec3DBox16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectCoordSpecClickJointInXYPlane16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectCoordSpecClickJointInXYPlane16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectCoordSpecClickJointInXZPlane16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectCoordSpecClickJointInXZPlane16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectCoordSpecClickJointInYZPlane16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectCoordSpecClickJointInYZPlane16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectCoordSpecSpecifiedCoordinateRange16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectCoordSpecSpecifiedCoordinateRange16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectFrameSectionProperties16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectFrameSectionProperties16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectFrequencyDependentLinkProperties16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectFrequencyDependentLinkProperties16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectGroups16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectGroups16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectJointConstraintAssignments16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectJointConstraintAssignments16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectJointSupportAssignments16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectJointSupportAssignments16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectLabels16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectLabels16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectLinesParallelTo16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectLinesParallelTo16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectLinesParallelToCoordAxesOrPlane16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectLinesParallelToCoordAxesOrPlane16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectLinesParallelToStraightLineObject16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectLinesParallelToStraightLineObject16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectLinkProperties16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectLinkProperties16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectMaterialProperties16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectMaterialProperties16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectMore32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectMore32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectPointer16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectPointer16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectProperties16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectProperties16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectSolidProperties16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectSolidProperties16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectTendonProperties16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectTendonProperties16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectUsingCoordinateSpecification16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectUsingCoordinateSpecification16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectUsingIntersectingLine16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectUsingIntersectingLine16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectUsingIntersectingPolygon16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectUsingIntersectingPolygon16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectUsingPolygon16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectUsingPolygon16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSelectUsingTables16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSelectUsingTables16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSet2DView16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSet2DView16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSet3DView16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSet3DView16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSetDefault3DView16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSetDefault3DView16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSetDisplayOptions16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSetDisplayOptions16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSetLimits16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSetLimits16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSetReshapeMode16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSetReshapeMode16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSetSelectMode16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSetSelectMode16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSetXYView16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSetXYView16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSetXZView16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSetXZView16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSetYZView16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSetYZView16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSettings32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSettings32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSettingsColor32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSettingsColor32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSettingsCommentsAndLog32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSettingsCommentsAndLog32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSettingsDatabaseTableUtilities32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSettingsDatabaseTableUtilities32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSettingsOtherSettings32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSettingsOtherSettings32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSettingsProjectInfo32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSettingsProjectInfo32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSettingsTolerances32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSettingsTolerances32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSettingsUnits32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSettingsUnits32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowAll16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowAll16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowAsolidStressPlots16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowAsolidStressPlots16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowAxis16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowAxis16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowBridgeSuperstructureDesignResults16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowBridgeSuperstructureDesignResults16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowBridgeSuperstructureForcesStresses16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowBridgeSuperstructureForcesStresses16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowDeformedShape16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowDeformedShape16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowFrameForceDiagrams16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowFrameForceDiagrams16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowGrid16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowGrid16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowHingeResults16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowHingeResults16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowInfluenceLinesSurfaces16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowInfluenceLinesSurfaces16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowInputAndLogFiles16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowInputAndLogFiles16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowJointReactionForces16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowJointReactionForces16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowLanes16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowLanes16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowLinkForceDiagrams16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowLinkForceDiagrams16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowLoadAssignments16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowLoadAssignments16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowLoadAssignmentsArea16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowLoadAssignmentsArea16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowLoadAssignmentsFrame16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowLoadAssignmentsFrame16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowLoadAssignmentsJoint16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowLoadAssignmentsJoint16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowLoadAssignmentsLink16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowLoadAssignmentsLink16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowLoadAssignmentsSolid16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowLoadAssignmentsSolid16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowLoadCaseTree32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowLoadCaseTree32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowMiscellaneousAssignments16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowMiscellaneousAssignments16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowMiscellaneousAssignmentsArea16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowMiscellaneousAssignmentsArea16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowMiscellaneousAssignmentsFrame16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowMiscellaneousAssignmentsFrame16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowMiscellaneousAssignmentsJoint16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowMiscellaneousAssignmentsJoint16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowMiscellaneousAssignmentsLink16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowMiscellaneousAssignmentsLink16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowMiscellaneousAssignmentsSolid16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowMiscellaneousAssignmentsSolid16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowNameView16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowNameView16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowNamedDisplay16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowNamedDisplay16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowPlaneStressPlots16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowPlaneStressPlots16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowPlotFunctions16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowPlotFunctions16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowResponseSpectrumCurves16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowResponseSpectrumCurves16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowSelectionOnly16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowSelectionOnly16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowShellForceStressPlots16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowShellForceStressPlots16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowSolidStressPlots16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowSolidStressPlots16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowStaticPushoverCurve16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowStaticPushoverCurve16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowTables16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowTables16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowUndeformedShape16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowUndeformedShape16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miShowVirtualWorkDiagrams16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miShowVirtualWorkDiagrams16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSnap32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSnap32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSnapPerpendicular16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSnapPerpendicular16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSnapToEndsAndMidpoints16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSnapToEndsAndMidpoints16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSnapToFineGrid16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSnapToFineGrid16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSnapToIntersections16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSnapToIntersections16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSnapToLinesAndEdges16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSnapToLinesAndEdges16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSnapToPoints16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSnapToPoints16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSuperstructureDesignPreferences32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSuperstructureDesignPreferences32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSuperstructureDesignRequests32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSuperstructureDesignRequests32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miSuperstructureRunDesign32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miSuperstructureRunDesign32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miTendonProperty16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miTendonProperty16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miTools32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miTools32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miUndo16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miUndo16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miVehicle16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miVehicle16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miVehicle32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miVehicle32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miVehicleClass16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miVehicleClass16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miView32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miView32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miZoomInOneStep16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miZoomInOneStep16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miZoomOutOneStep16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("miZoomOutOneStep16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property miZoomWindow() As Byte()
            Get
                Return CType(ResourceManager.GetObject("miZoomWindow"), Byte())
            End Get
        End Property

        Friend ReadOnly Property ms() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ms"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ms3DBox() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ms3DBox"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msAlignPoints() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msAlignPoints"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msAll() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msAll"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msAluminumFrameDesign() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msAluminumFrameDesign"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msAnalysisCases() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msAnalysisCases"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msAreaLocalAxes() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msAreaLocalAxes"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msAreaMass() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msAreaMass"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msAreaSections() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msAreaSections"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msAreaStiffnessModifiers() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msAreaStiffnessModifiers"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msAssignAreaSections() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msAssignAreaSections"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msAssigntoGroup() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msAssigntoGroup"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msAutoRunAnalysis() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msAutoRunAnalysis"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msBridgeResponsesOld() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msBridgeResponsesOld"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msClearSelection() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msClearSelection"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msCold_FormedSteelFrameDesign() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msCold_FormedSteelFrameDesign"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msCombinations() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msCombinations"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msConcreteFrameDesign() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msConcreteFrameDesign"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msCopy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msCopy"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msCut() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msCut"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msDelete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msDelete"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msDisplacements() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msDisplacements"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msDivideAreas() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msDivideAreas"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msDivideFrames() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msDivideFrames"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msDrawDevelopedElevationDefinition() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msDrawDevelopedElevationDefinition"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msDrawFrameCableElement() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msDrawFrameCableElement"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msDrawQuadAreaElement() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msDrawQuadAreaElement"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msDrawRectangularAreaElement() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msDrawRectangularAreaElement"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msDrawReferencePoint() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msDrawReferencePoint"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msDrawSolid() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msDrawSolid"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msDrawSpecialJoint() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msDrawSpecialJoint"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msEndsandMidpoints() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msEndsandMidpoints"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msExtrudeAreastoSolids() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msExtrudeAreastoSolids"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msExtrudeLinestoAreas() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msExtrudeLinestoAreas"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msExtrudePointstoFramesCables() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msExtrudePointstoFramesCables"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msFineGrid() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msFineGrid"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msForces() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msForces"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msFrameSections() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msFrameSections"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msGetPreviousSelection() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msGetPreviousSelection"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msGroups() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msGroups"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msIntersectingLine() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msIntersectingLine"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msIntersections() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msIntersections"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msJoinFrames() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msJoinFrames"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msJointConstraints() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msJointConstraints"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msLanes() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msLanes"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msLanesOld() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msLanesOld"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msLinesandEdges() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msLinesandEdges"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msLinkProperties() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msLinkProperties"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msLoadCases() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msLoadCases"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msLockModel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msLockModel"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msMassSource() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msMassSource"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msMasses() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msMasses"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msMaterials() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msMaterials"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msMergeJoints() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msMergeJoints"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msNewModel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msNewModel"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msOpen() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msOpen"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msPan() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msPan"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msPanelZones() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msPanelZones"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msPaste() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msPaste"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msPerpendicularProjections() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msPerpendicularProjections"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msPointsandGridIntersections() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msPointsandGridIntersections"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msPreviousZoom() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msPreviousZoom"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msPrintGraphics() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msPrintGraphics"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msPrintTables() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msPrintTables"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msQuickDrawAreaElement() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msQuickDrawAreaElement"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msQuickDrawBraces() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msQuickDrawBraces"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msQuickDrawFrameCableElement() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msQuickDrawFrameCableElement"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msQuickDrawSecondaryBeams() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msQuickDrawSecondaryBeams"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msRedo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msRedo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msRefreshWindow() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msRefreshWindow"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msReplicate() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msReplicate"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msReshapeObject() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msReshapeObject"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msResponseSpectrumFunctions() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msResponseSpectrumFunctions"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msRestoreFullView() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msRestoreFullView"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msRestraints() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msRestraints"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msRubberBandZoom() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msRubberBandZoom"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msRunAnalysis() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msRunAnalysis"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msSave() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msSave"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msSelectAreaSections() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msSelectAreaSections"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msSelectFrameSections() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msSelectFrameSections"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msSelectLinkProperties() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msSelectLinkProperties"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msSelectObject() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msSelectObject"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msSelectSolidMaterials() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msSelectSolidMaterials"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msSetElements() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msSetElements"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msShowAll() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msShowAll"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msShowAxes() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msShowAxes"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msShowDeformedShape() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msShowDeformedShape"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msShowElementForcesStresses() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msShowElementForcesStresses"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msShowGrid() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msShowGrid"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msShowPlotFunctions() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msShowPlotFunctions"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msShowResponseSpectrumCurves() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msShowResponseSpectrumCurves"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msShowSelectionOnly() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msShowSelectionOnly"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msShowStaticPushoverCurve() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msShowStaticPushoverCurve"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msShowUndeformedShape() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msShowUndeformedShape"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msShowVirtualWorkDiagram() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msShowVirtualWorkDiagram"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msSnapOrthoGrids() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msSnapOrthoGrids"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msSnapOrthoPoints() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msSnapOrthoPoints"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msSnapOrthoPreviousSnap() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msSnapOrthoPreviousSnap"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msSnapOrthoRecentPoints() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msSnapOrthoRecentPoints"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msSprings() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msSprings"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msStartAluminumDesignCheckofStructure() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msStartAluminumDesignCheckofStructure"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msStartColdDesignCheckofStructure() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msStartColdDesignCheckofStructure"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msStartConcreteDesignCheckofStructure() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msStartConcreteDesignCheckofStructure"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msStartSteelDesignCheckofStructure() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msStartSteelDesignCheckofStructure"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msSteelFrameDesign() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msSteelFrameDesign"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msTimeHistoryFunctions() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msTimeHistoryFunctions"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msUnLockModel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msUnLockModel"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msUndo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msUndo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msVehicleClassesOld() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msVehicleClassesOld"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msVehicles() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msVehicles"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msVehiclesOld() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msVehiclesOld"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msXYPlane() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msXYPlane"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msXZPlane() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msXZPlane"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msYZPlane() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msYZPlane"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msZoomInOneStep() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msZoomInOneStep"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msZoomOutOneStep() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("msZoomOutOneStep"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsAlignPoints() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsAlignPoints"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsAll() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsAll"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsAluminumFrameDesign() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsAluminumFrameDesign"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsAnalysisCases() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsAnalysisCases"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsAreaLocalAxes() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsAreaLocalAxes"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsAreaMass() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsAreaMass"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsAreaSections() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsAreaSections"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsAreaSprings() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsAreaSprings"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsAreaStiffnessModifiers() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsAreaStiffnessModifiers"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsAreaTemperature() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsAreaTemperature"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsAreaUniform() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsAreaUniform"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsAssignAreaSections() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsAssignAreaSections"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsBridgeResponses() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsBridgeResponses"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsClearSelection() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsClearSelection"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsCold_FormedSteelFrameDesign() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsCold_FormedSteelFrameDesign"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsCombinations() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsCombinations"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsConcreteFrameDesign() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsConcreteFrameDesign"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsCopy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsCopy"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsCut() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsCut"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsDelete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsDelete"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsDisplacements() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsDisplacements"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsDistributed() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsDistributed"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsDivideAreas() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsDivideAreas"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsDivideFrames() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsDivideFrames"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsDown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsDrawFrameCableElement() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsDrawFrameCableElement"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsDrawQuadAreaElement() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsDrawQuadAreaElement"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsDrawRectangularAreaElement() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsDrawRectangularAreaElement"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsDrawSpecialJoint() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsDrawSpecialJoint"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsEndsandMidpoints() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsEndsandMidpoints"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsFineGrid() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsFineGrid"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsForces() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsForces"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsFrameEndOffsets() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsFrameEndOffsets"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsFrameLocalAxes() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsFrameLocalAxes"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsFrameOutputStations() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsFrameOutputStations"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsFrameReleasesPartialFixity() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsFrameReleasesPartialFixity"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsFrameSection() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsFrameSection"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsFrameSections() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsFrameSections"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsFrameTemperature() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsFrameTemperature"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsGetPreviousSelection() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsGetPreviousSelection"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsIntersectingLine() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsIntersectingLine"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsIntersections() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsIntersections"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsJoinFrames() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsJoinFrames"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsJointConstraints() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsJointConstraints"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsLanes() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsLanes"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsLineMass() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsLineMass"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsLineSprings() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsLineSprings"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsLinesandEdges() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsLinesandEdges"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsLinkProperties() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsLinkProperties"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsLoadCases() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsLoadCases"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsLockModel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsLockModel"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsMassSource() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsMassSource"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsMasses() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsMasses"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsMaterials() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsMaterials"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsMergePoints() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsMergePoints"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsMove() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsMove"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsNamedDisplay() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsNamedDisplay"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsObjectShrinkToggle() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsObjectShrinkToggle"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsPan() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsPan"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsPanelZones() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsPanelZones"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsPaste() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsPaste"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsPerpendicularProjections() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsPerpendicularProjections"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsPerspective() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsPerspective"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsPoint() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsPoint"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsPointsandGridIntersections() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsPointsandGridIntersections"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsQuickDrawAreaElement() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsQuickDrawAreaElement"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsQuickDrawBraces() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsQuickDrawBraces"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsQuickDrawFrameCableElement() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsQuickDrawFrameCableElement"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsQuickDrawSecondaryBeams() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsQuickDrawSecondaryBeams"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsRedo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsRedo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsReplicate() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsReplicate"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsReshapeObject() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsReshapeObject"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsResponseSpectrumFunctions() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsResponseSpectrumFunctions"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsRestraints() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsRestraints"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsRotate3DView() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsRotate3DView"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsSelectObject() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsSelectObject"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsSetDefault3DView() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsSetDefault3DView"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsSetElements() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsSetElements"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsSetNamedView() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsSetNamedView"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsSetRT_View() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsSetRT_View"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsSetRZ_View() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsSetRZ_View"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsSetTZ_View() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsSetTZ_View"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsSetXY_View() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsSetXY_View"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsSetXZ_View() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsSetXZ_View"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsSetYZ_View() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsSetYZ_View"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsShowAll() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsShowAll"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsShowAreaLoads() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsShowAreaLoads"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsShowAxes() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsShowAxes"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsShowDeformedShape() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsShowDeformedShape"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsShowElementForcesStresses() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsShowElementForcesStresses"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsShowEnergyVirtualWorkDiagram() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsShowEnergyVirtualWorkDiagram"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsShowFrameLoads() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsShowFrameLoads"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsShowFrames() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsShowFrames"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsShowGrid() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsShowGrid"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsShowJointLoads() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsShowJointLoads"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsShowJoints() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsShowJoints"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsShowPlotFunctions() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsShowPlotFunctions"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsShowResponseSpectrumCurves() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsShowResponseSpectrumCurves"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsShowSelectionOnly() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsShowSelectionOnly"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsShowShells() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsShowShells"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsShowStaticPushoverCurve() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsShowStaticPushoverCurve"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsShowTables() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsShowTables"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsShowUndeformedShape() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsShowUndeformedShape"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsSprings() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsSprings"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsSteelFrameDesign() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsSteelFrameDesign"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsTimeHistoryFunctions() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsTimeHistoryFunctions"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsUnLockModel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsUnLockModel"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsUndo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsUndo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsUp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsUp"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsVehicleClasses() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsVehicleClasses"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tsVehicles() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tsVehicles"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
