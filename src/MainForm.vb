' Holds the instance fields of the partial MainForm class, which inherits Form, so any other
' Partial MainForm declaration can use them. With Option Infer Off, a local declared without As is
' typed Object rather than inferred.
Option Explicit On
Option Infer Off
Imports eRCM_Kernel.eRCM_KernelControl
Imports eRCM_Kernel.eRCM_KernelControl.database_functions

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Boolean fields start False and Integer or Single fields start at zero until code assigns
    ''' them.
    ''' </summary>
    Private _isLoading As Boolean
    Private _gridHeight As Integer
    Private _skipSavePrompt As Boolean
    Private _dataChanged As Boolean
    Private _mainResources As Compressor_Resources.frmCompressorResourcesMain
    ''' <summary>
    ''' Nothing until a report is built. String.IsNullOrEmpty, or a VB = "" comparison, covers
    ''' both Nothing and an empty report.
    ''' </summary>
    Private _reportText As String
    Private _fileTitle As String
    Private _clickedRow As Integer
    Private _isSettingRanges As Boolean
    Private _accumulatedWarnings As String
    Private _escapePressed As Boolean
    ''' <summary>
    ''' These two kernel controls are Public, so code outside the form can read or replace them;
    ''' each is Nothing until assigned.
    ''' </summary>
    Public FirstKernel As eRCM_Kernel.eRCM_KernelControl
    Public SecondKernel As eRCM_Kernel.eRCM_KernelControl
    Private _isPointLogging As Boolean
    Private _modelMinSuction As Single
    Private _components As System.ComponentModel.IContainer
End Class
