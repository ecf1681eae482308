Option Strict On
Option Explicit On

Imports System

Namespace ExcelExport
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ResExcelExport
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AltaLin.ResExcelExport", GetType(ResExcelExport).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property CantActivateWorkbook() As String
            Get
                Return ResourceManager.GetString("CantActivateWorkbook", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CantActivateWorkSheet() As String
            Get
                Return ResourceManager.GetString("CantActivateWorkSheet", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CantCreateExcelAppObject() As String
            Get
                Return ResourceManager.GetString("CantCreateExcelAppObject", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CantCreateExcelFile() As String
            Get
                Return ResourceManager.GetString("CantCreateExcelFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CantFindStartCellOnWorksheetInExcelFile() As String
            Get
                Return ResourceManager.GetString("CantFindStartCellOnWorksheetInExcelFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CantFindTableWorksheetInExcelFile() As String
            Get
                Return ResourceManager.GetString("CantFindTableWorksheetInExcelFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CantGetCurrentCellName() As String
            Get
                Return ResourceManager.GetString("CantGetCurrentCellName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CantGetCurrentCellRange() As String
            Get
                Return ResourceManager.GetString("CantGetCurrentCellRange", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CantGetWorkbookName() As String
            Get
                Return ResourceManager.GetString("CantGetWorkbookName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CantGetWorkSheetName() As String
            Get
                Return ResourceManager.GetString("CantGetWorkSheetName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CantGetWorksheetsFromWorkbook() As String
            Get
                Return ResourceManager.GetString("CantGetWorksheetsFromWorkbook", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CantGetWorkSheetType() As String
            Get
                Return ResourceManager.GetString("CantGetWorkSheetType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CantMinimizeExcelApplication() As String
            Get
                Return ResourceManager.GetString("CantMinimizeExcelApplication", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CantOpenExcelFile() As String
            Get
                Return ResourceManager.GetString("CantOpenExcelFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CantSaveExcelFile() As String
            Get
                Return ResourceManager.GetString("CantSaveExcelFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CantSelectCellOnWorkSheetInExcelFile() As String
            Get
                Return ResourceManager.GetString("CantSelectCellOnWorkSheetInExcelFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CantTransferDataToExcel() As String
            Get
                Return ResourceManager.GetString("CantTransferDataToExcel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ColumnsShouldBeTransfered() As String
            Get
                Return ResourceManager.GetString("ColumnsShouldBeTransfered", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CSVFileNotExist() As String
            Get
                Return ResourceManager.GetString("CSVFileNotExist", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorWhileClearingDataRange() As String
            Get
                Return ResourceManager.GetString("ErrorWhileClearingDataRange", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorWhileConnectingToExcelFile() As String
            Get
                Return ResourceManager.GetString("ErrorWhileConnectingToExcelFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorWhileExportToExcel() As String
            Get
                Return ResourceManager.GetString("ErrorWhileExportToExcel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorWhileGettingFileExtension() As String
            Get
                Return ResourceManager.GetString("ErrorWhileGettingFileExtension", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorWhileInsertingDataArrayToExcel() As String
            Get
                Return ResourceManager.GetString("ErrorWhileInsertingDataArrayToExcel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorWhileInsertingOneValueToExcel() As String
            Get
                Return ResourceManager.GetString("ErrorWhileInsertingOneValueToExcel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorWhileUpdatingWorksheetList() As String
            Get
                Return ResourceManager.GetString("ErrorWhileUpdatingWorksheetList", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ExcelDefaultFileName() As String
            Get
                Return ResourceManager.GetString("ExcelDefaultFileName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ExcelDefaultTableName() As String
            Get
                Return ResourceManager.GetString("ExcelDefaultTableName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ExcelFileDoesntExist() As String
            Get
                Return ResourceManager.GetString("ExcelFileDoesntExist", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FileFilterExcelFile() As String
            Get
                Return ResourceManager.GetString("FileFilterExcelFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PleaseChooseAnotherWorksheetOrExcelFile() As String
            Get
                Return ResourceManager.GetString("PleaseChooseAnotherWorksheetOrExcelFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PleaseEnterAStartCell() As String
            Get
                Return ResourceManager.GetString("PleaseEnterAStartCell", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PleaseEnterExcelFile() As String
            Get
                Return ResourceManager.GetString("PleaseEnterExcelFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PleaseEnterWorksheetName() As String
            Get
                Return ResourceManager.GetString("PleaseEnterWorksheetName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureCheckExcelApplication() As String
            Get
                Return ResourceManager.GetString("ProcedureCheckExcelApplication", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureCheckingData() As String
            Get
                Return ResourceManager.GetString("ProcedureCheckingData", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureCheckingExcelFile() As String
            Get
                Return ResourceManager.GetString("ProcedureCheckingExcelFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureCheckingOpenExcelFiles() As String
            Get
                Return ResourceManager.GetString("ProcedureCheckingOpenExcelFiles", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureConnectingWithExcelApplication() As String
            Get
                Return ResourceManager.GetString("ProcedureConnectingWithExcelApplication", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureCopyingProjectedData() As String
            Get
                Return ResourceManager.GetString("ProcedureCopyingProjectedData", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureCreatingNewExcelFile() As String
            Get
                Return ResourceManager.GetString("ProcedureCreatingNewExcelFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureDetermingCurrentCell() As String
            Get
                Return ResourceManager.GetString("ProcedureDetermingCurrentCell", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureDetermingCurrentWorksheet() As String
            Get
                Return ResourceManager.GetString("ProcedureDetermingCurrentWorksheet", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureDeterminingData() As String
            Get
                Return ResourceManager.GetString("ProcedureDeterminingData", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureDeterminingDataFromAttribute() As String
            Get
                Return ResourceManager.GetString("ProcedureDeterminingDataFromAttribute", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureDeterminingWorksheets() As String
            Get
                Return ResourceManager.GetString("ProcedureDeterminingWorksheets", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureInsertingBadData() As String
            Get
                Return ResourceManager.GetString("ProcedureInsertingBadData", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureInsertingDataArray() As String
            Get
                Return ResourceManager.GetString("ProcedureInsertingDataArray", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureOpenExcelApplication() As String
            Get
                Return ResourceManager.GetString("ProcedureOpenExcelApplication", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureOpenExcelFile() As String
            Get
                Return ResourceManager.GetString("ProcedureOpenExcelFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureProjectingData() As String
            Get
                Return ResourceManager.GetString("ProcedureProjectingData", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureTransferProjectedDataToPivot() As String
            Get
                Return ResourceManager.GetString("ProcedureTransferProjectedDataToPivot", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureValidatingWorksheet() As String
            Get
                Return ResourceManager.GetString("ProcedureValidatingWorksheet", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcedureValidatinStartCell() As String
            Get
                Return ResourceManager.GetString("ProcedureValidatinStartCell", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RowsShouldBeTransfered() As String
            Get
                Return ResourceManager.GetString("RowsShouldBeTransfered", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShouldContinue() As String
            Get
                Return ResourceManager.GetString("ShouldContinue", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShouldCreateFile() As String
            Get
                Return ResourceManager.GetString("ShouldCreateFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StartCellIsInColumn() As String
            Get
                Return ResourceManager.GetString("StartCellIsInColumn", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StartCellIsInRow() As String
            Get
                Return ResourceManager.GetString("StartCellIsInRow", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StatusCheckingExcelFile() As String
            Get
                Return ResourceManager.GetString("StatusCheckingExcelFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StillActiveExcelObjects() As String
            Get
                Return ResourceManager.GetString("StillActiveExcelObjects", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TitelOpenExcelFile() As String
            Get
                Return ResourceManager.GetString("TitelOpenExcelFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToMuchColumnsForExcelMaxColumns() As String
            Get
                Return ResourceManager.GetString("ToMuchColumnsForExcelMaxColumns", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToMuchRowsForExcelMaxRows() As String
            Get
                Return ResourceManager.GetString("ToMuchRowsForExcelMaxRows", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WorksheetDoesntExistInExcelFile() As String
            Get
                Return ResourceManager.GetString("WorksheetDoesntExistInExcelFile", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
