' Routes a menu command name to the form's matching controls, so one call keeps a command's
' main-menu item, its context-menu items and often its toolbar button in step. The name is
' upper-cased and matched against a fixed set of keys. Each branch then forwards the enabled and
' visible flags to the UpdateMenuItem overloads that take a control. Those overloads are resolved
' by argument type, so this string overload is only the lookup step. Callers can pass the name in
' any casing, and one key can fan out to as many as four controls.
Imports System.ComponentModel
Imports VB = Microsoft.VisualBasic
Imports CrystalDecisions.CrystalReports.Engine
Imports ViewPoint.CubeModule
Imports ViewPoint.CubeModule.cGraph
Imports ViewPoint.modRegistry
Imports HS.Sequel
Imports HS.Sequel.ContextHelp

Partial Friend Class frmExplorer
	Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

	''' <summary>
	''' Both flags are optional and default to True, so a call with only a name makes the command
	''' usable and shown. MenuItem must not be Nothing, because ToUpperInvariant is called on it and
	''' would throw. Neither the name nor ItemVisible is assigned here, so passing them ByRef leaves
	''' the caller's variables unchanged.
	''' </summary>
	Private Sub UpdateMenuItem(ByRef MenuItem As String, Optional ByVal ItemEnabled As Boolean = True, Optional ByRef ItemVisible As Boolean = True)

		' Upper-casing with the invariant culture makes the match independent of casing and of the
		' user's locale. For example, "miCut", "MICUT" and "micut" all select the MICUT branch.
		Select Case MenuItem.ToUpperInvariant
			Case "MIIMPORTQRYDFN"
				UpdateMenuItem(Me.miImportQRYDFN, ItemEnabled, ItemVisible)

			Case "MIIMPORTQMQRY"
				UpdateMenuItem(Me.miImportQMQRY, ItemEnabled, ItemVisible)

			Case "MIIMPORTQMFORM"
				UpdateMenuItem(Me.miImportQMFORM, ItemEnabled, ItemVisible)

			Case "MICUT"
				UpdateMenuItem(Me.miCut, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsCut, ItemEnabled, ItemVisible)

			Case "MICOPY"
				UpdateMenuItem(Me.miCopy, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsCopy, ItemEnabled, ItemVisible)

			Case "MIPASTE"
				UpdateMenuItem(Me.miPaste, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsPaste, ItemEnabled, ItemVisible)
				' Paste has two context-menu entries, the general one and the library one, so both
				' follow the main menu item.
				UpdateMenuItem(Me.cmsLibraryPaste, ItemEnabled, ItemVisible)

			Case "MIRENAME"
				UpdateMenuItem(Me.miRename, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsRename, ItemEnabled, ItemVisible)

			Case "MIIMPORT"
				UpdateMenuItem(Me.miImport, ItemEnabled, ItemVisible)

			Case "MIIMPORTSHOWCASEOBJECTS"
				UpdateMenuItem(Me.miImportShowCaseObjects, ItemEnabled, ItemVisible)
				' The separator is updated with the same flags as the ShowCase import item, so it
				' appears and disappears together with that item.
				UpdateMenuItem(Me.miImportSeparator, ItemEnabled, ItemVisible)

			Case "MIDISPLAY"
				UpdateMenuItem(Me.miDisplay, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsDisplay, ItemEnabled, ItemVisible)

			Case "MIRUNSCRIPTNOW"
				UpdateMenuItem(Me.miRunScriptNow, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsRunScriptNow, ItemEnabled, ItemVisible)

			Case "MIRUNSCRIPTBATCH"
				UpdateMenuItem(Me.miRunScriptBatch, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsRunScriptBatch, ItemEnabled, ItemVisible)

			Case "MIOPEN"
				UpdateMenuItem(Me.miOpen, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsOpen, ItemEnabled, ItemVisible)
				' The toolbar button gets only ItemEnabled. Hiding this command therefore leaves
				' tsOpen on the toolbar.
				UpdateMenuItem(Me.tsOpen, ItemEnabled)

			Case "MIOPENUNDERLYING"
				UpdateMenuItem(Me.miOpenUnderlying, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsOpenUnderlying, ItemEnabled, ItemVisible)

			Case "MISAVERESULTSAS"
				UpdateMenuItem(Me.miSaveResultsAs, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsSaveResultsAs, ItemEnabled, ItemVisible)

			Case "MIEMAILRECIPIENT"
				UpdateMenuItem(Me.miEmailRecipient, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsEmailRecipient, ItemEnabled, ItemVisible)

			Case "MIPRINT"
				UpdateMenuItem(Me.miPrint, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsPrint, ItemEnabled, ItemVisible)

			Case "MICREATESHORTCUT"
				UpdateMenuItem(Me.miCreateShortcut, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsCreateShortcut, ItemEnabled, ItemVisible)

			Case "MIDELETE"
				UpdateMenuItem(Me.miDelete, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsDelete, ItemEnabled, ItemVisible)

			Case "MIPROPERTIES"
				UpdateMenuItem(Me.miProperties, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsProperties, ItemEnabled, ItemVisible)

			Case "MIPCFILE"
				UpdateMenuItem(Me.miPCFile, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsPCfile, ItemEnabled, ItemVisible)
				' Toolbar buttons in this group and the following ones get just one flag, and it
				' is ItemVisible rather than ItemEnabled, unlike tsOpen above.
				UpdateMenuItem(Me.tsPCFile, ItemVisible)

			Case "MIISERIESPHYSICALFILE"
				UpdateMenuItem(Me.miiSeriesPhysicalFile, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsiSeriesPhysicalFile, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsiSeriesPhysicalFile, ItemVisible)

			Case "MIISERIESPCDOCUMENT"
				UpdateMenuItem(Me.miiSeriesPCDocument, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsiSeriesPCDocument, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsiSeriesPCDocument, ItemVisible)

			Case "MIISERIESRMTTABLE"
				UpdateMenuItem(Me.miiSeriesRmtTable, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsiSeriesRmtTable, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsiSeriesRmtTable, ItemVisible)

			Case "MIPRINTISERIES"
				UpdateMenuItem(Me.miPrintiSeries, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsPrintiSeries, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsPrintiSeries, ItemVisible)

			Case "MIPRINTPC"
				UpdateMenuItem(Me.miPrintPC, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsPrintPC, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsPrintPC, ItemVisible)

			Case "MIUSETEMPLATE"
				UpdateMenuItem(Me.miUseTemplate, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsUseTemplate, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsUseTemplate, ItemVisible)

			Case "MIUSEMAPTEMPLATE"
				' Unlike tsUseTemplate, the toolbar item takes both flags, so it stays hidden without the map DLLs.
				UpdateMenuItem(Me.miUseMapTemplate, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.cmsUseMapTemplate, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsUseMapTemplate, ItemEnabled, ItemVisible)

			Case "MIRECOVERVIEW"
				' Recover View exists only on the context menu, so this key touches a single
				' control.
				UpdateMenuItem(Me.cmsRecoverView, ItemEnabled, ItemVisible)

			Case "MIADMIN"
				UpdateMenuItem(Me.miAdmin, ItemEnabled, ItemVisible)

			Case "MISEQUELVIEW"
				' For the New commands, the toolbar entry gets only ItemEnabled, while the context
				' and main menu entries get both flags. Script View, Dashboard and Script Set pass
				' both flags to their toolbar entries as well.
				UpdateMenuItem(Me.cmsNewView, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsNewView, ItemEnabled)
				UpdateMenuItem(Me.miNewView, ItemEnabled, ItemVisible)

			Case "MISEQUELTABLE"
				UpdateMenuItem(Me.cmsNewTable, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsNewTable, ItemEnabled)
				UpdateMenuItem(Me.miNewTable, ItemEnabled, ItemVisible)

			Case "MISEQUELCLIENTTABLE"
				UpdateMenuItem(Me.cmsNewClientTable, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsNewClientTable, ItemEnabled)
				UpdateMenuItem(Me.miNewClientTable, ItemEnabled, ItemVisible)

			Case "MISEQUELREPORT"
				UpdateMenuItem(Me.cmsNewReport, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsNewReport, ItemEnabled)
				UpdateMenuItem(Me.miNewReport, ItemEnabled, ItemVisible)

			Case "MISEQUELCLIENTREPORT"
				' The caller's enabled value is replaced by the registry setting for the installed
				' Crystal Reports option. This applies only inside this call, since the parameter
				' is ByVal. For example, a caller passing True while the option is absent still
				' gets all three New Client Report entries disabled, and a caller passing False
				' while it is installed gets them enabled.
				ItemEnabled = modRegistry.CrystalReportOptionInstalled
				UpdateMenuItem(Me.cmsNewClientReport, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsNewClientReport, ItemEnabled)
				UpdateMenuItem(Me.miNewClientReport, ItemEnabled, ItemVisible)

			Case "MISEQUELSCRIPT"
				UpdateMenuItem(Me.cmsNewScript, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsNewScript, ItemEnabled)
				UpdateMenuItem(Me.miNewScript, ItemEnabled, ItemVisible)

			Case "MISEQUELSCRIPTVIEW"
				UpdateMenuItem(Me.cmsNewScriptView, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsNewScriptView, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.miNewScriptView, ItemEnabled, ItemVisible)

			Case "MISEQUELAPP"
				UpdateMenuItem(Me.cmsNewApplication, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsNewApplication, ItemEnabled)
				UpdateMenuItem(Me.miNewApplication, ItemEnabled, ItemVisible)

			Case "MISEQUELDASH"
				UpdateMenuItem(Me.cmsNewDashboard, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsNewDashboard, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.miNewDashboard, ItemEnabled, ItemVisible)

			Case "MINEW"
				UpdateMenuItem(Me.cmsNew, ItemEnabled, ItemVisible)
				' The New dropdown on the toolbar is passed only ItemVisible, so the same
				' single-flag pattern as the toolbar entries above applies to it.
				UpdateMenuItem(Me.tsNewDropdown, ItemVisible)
				UpdateMenuItem(Me.miNew, ItemEnabled, ItemVisible)

			Case "MIDISPLAYINEXCEL"
				UpdateMenuItem(Me.cmsDisplayInExcel, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.miDisplayInExcel, ItemEnabled, ItemVisible)

			Case "MIDISPLAYINPDF"
				UpdateMenuItem(Me.cmsDisplayInPDF, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.miDisplayInPDF, ItemEnabled, ItemVisible)

			Case "MIVIEWLIST"
				UpdateMenuItem(Me.miViewList, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsViewList, ItemVisible)

			Case "MIVIEWDETAILS"
				UpdateMenuItem(Me.miViewDetails, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsViewDetails, ItemVisible)
				' This separator is set directly from ItemVisible, with no enabled state, so it
				' shows and hides together with the Details view button.
				Me.ToolStripSeparator10.Visible = ItemVisible

			Case "MIREFRESH"
				UpdateMenuItem(Me.miRefresh, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsRefresh, ItemVisible)

			Case "MIWAREHOUSEBLDDEFIN"
				' The warehouse definition wizard has no context-menu entry; only its toolbar and
				' main menu items are updated.
				UpdateMenuItem(Me.tsNewWarehouseWizard, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.miNewWarehouseWizard, ItemEnabled, ItemVisible)

			Case "MIWAREHOUSEBLDSET"
				UpdateMenuItem(Me.cmsNewScriptSet, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.tsNewScriptSet, ItemEnabled, ItemVisible)
				UpdateMenuItem(Me.miNewScriptSet, ItemEnabled, ItemVisible)

			Case Else
				' An unknown name changes no control. It shows a message box with the name as
				' given, so a mistyped key shows up at run time instead of failing silently.
				MessageBox.Show("Invalid menu item " & MenuItem)

		End Select

	End Sub

#End Region

End Class
