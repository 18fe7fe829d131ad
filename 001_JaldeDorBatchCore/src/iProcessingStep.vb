Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Common contract for every batch step. Type says what kind of step it is, and Group picks the
''' category it is listed under.
''' </summary>
Public Interface iProcessingStep


#Region "Events"

    ' Event to notify the layer that the option has been modified
    Event OptionsChanged(ByVal sender As iProcessingStep, ByVal AffectedPropertyName As String)

#End Region


#Region "Properties"

    ' Name of the action
    ReadOnly Property [Name]() As String
    ' Short name of the Action
    ReadOnly Property [ShortName]() As String
    ' Dynamic name of the Action
    ReadOnly Property [DynamicName]() As String
    ' Dynamic short name of the Action
    ReadOnly Property [DynamicShortName]() As String


    ' Get the unique ID of this Action
    ReadOnly Property [ID]() As String
    ' Get the description of this Action
    ReadOnly Property [Description]() As String
    ' Get the short description of this Action
    ReadOnly Property [ShortDescription]() As String
    ' Get the group where this action belongs to
    ReadOnly Property [Group]() As ProcessingStepCategory
    ' Icon for display
    ReadOnly Property [Picture]() As Image
    ' Small icon
    ReadOnly Property [Icon12]() As Image

    ' Color of the image 
    ReadOnly Property [Color]() As Color

    ' Get the type of this Action
    ReadOnly Property [Type]() As ProcessingStepType
    ' Options of this Action
    Property [Options]() As ProcessingStepOptionsBase
    ''' <summary>
    ''' Control for editing Options. It is read-only, so each step supplies its own editor.
    ''' </summary>
    ReadOnly Property [OptionsUI]() As UserControl
    ''' <summary>
    ''' Lets callers tell whether this step has any options to show or edit.
    ''' </summary>
    ReadOnly Property [HasOptions]() As Boolean
#End Region

End Interface
