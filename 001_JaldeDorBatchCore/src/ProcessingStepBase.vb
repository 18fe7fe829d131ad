' Base class for pipeline steps. It stores the descriptive data passed to the constructor, creates
' an options object of the given type and re-raises that object's change events as its own
' OptionsChanged, and supplies an editor control for the options. Editors are created by
' reflection and cached in a shared dictionary, one per UI type, so every step with the same UI
' type shares one control. PrepareOptions loads this step's options into that control, and
' OptionsUI calls it before returning the control. Setting Options swaps the options object and
' prepares the editor again, but only when the step already holds options.
Imports System.Reflection, System.ComponentModel, System.Windows.Forms

''' <summary>
''' Represents the smallest performable task in a processing pipeline
''' </summary>
Public MustInherit Class ProcessingStepBase
    Implements iProcessingStep

    ''' <summary>
    ''' Shared switch: while True, constructors skip creating the options instance, so those steps
    ''' have Nothing as options until SetOptionsWithoutUIPreparation supplies one.
    ''' </summary>
    Public Shared CreateVirtualized As Boolean = False

    ''' <summary>
    ''' One editor per UI type, shared by every step instance. A key may map to Nothing, and
    ''' PrepareOptions creates a new editor in that case.
    ''' </summary>
    Private Shared _opgs As New Dictionary(Of Type, iOptionsUI)

    Private _TypeOptions As Type
    Private _TypeUI As Type
    Private _ActionType As ProcessingStepType

    Public Sub New(
                  aTypeOptions As Type, aTypeUI As Type,
                  aID As String,
                  aName As String, aDescription As String, aCategory As ProcessingStepCategory, aColor As Color,
                  Optional aPicture As Image = Nothing,
                  Optional aActionType As ProcessingStepType = ProcessingStepType.StreamAction,
                  Optional aShortName As String = "",
                  Optional aShortDescription As String = "",
                  Optional aIcon12 As Image = Nothing
              )

        ' HasOptions depends only on whether an options type was given. With CreateVirtualized
        ' set, it can be True while Options is Nothing.
        Me._HasOptions = aTypeOptions IsNot Nothing
        Me._TypeOptions = aTypeOptions
        Me._TypeUI = aTypeUI
        _ID = aID
        _Name = aName
        ' A Nothing or empty short name or short description falls back to the full name or
        ' description.
        _ShortName = If(String.IsNullOrEmpty(aShortName), aName, aShortName)
        _Description = aDescription
        _ShortDescription = If(String.IsNullOrEmpty(aShortDescription), aDescription, aShortDescription)
        _Color = aColor
        Me._Group = aCategory
        Me._ActionType = aActionType
        _Picture = aPicture
        _Icon12 = aIcon12

        If Not CreateVirtualized AndAlso Me._HasOptions Then
            ' The options type needs a public parameterless constructor and must derive from
            ' ProcessingStepOptionsBase, or this line throws.
            Me._opt_internal = CType(Activator.CreateInstance(_TypeOptions), ProcessingStepOptionsBase)
        End If
        ' Changes to the options are re-raised as this step's OptionsChanged, with the step as
        ' sender.
        If Not Me._opt_internal Is Nothing Then AddHandler Me._opt_internal.OptionsChanged, AddressOf RaiseOptionsChanged
    End Sub


    Public Sub RaiseOptionsChanged(aSender As ProcessingStepOptionsBase, AffectedPropertyName As String)
        RaiseEvent OptionsChanged(Me, AffectedPropertyName)
    End Sub

    Public ReadOnly Property ID As String Implements iProcessingStep.ID
    Public ReadOnly Property Name As String Implements iProcessingStep.Name
    Public ReadOnly Property ShortName As String Implements iProcessingStep.ShortName
    Public Overridable ReadOnly Property DynamicName As String Implements iProcessingStep.DynamicName
        Get
            Return Me._Name
        End Get
    End Property

    Public Overridable ReadOnly Property DynamicShortName As String Implements iProcessingStep.DynamicShortName
        Get
            Return Me._ShortName
        End Get
    End Property

    Public ReadOnly Property Description As String Implements iProcessingStep.Description
    Public ReadOnly Property ShortDescription As String Implements iProcessingStep.ShortDescription
    Public ReadOnly Property Picture As Image Implements iProcessingStep.Picture
    Public ReadOnly Property Icon12 As Image Implements iProcessingStep.Icon12
    Public ReadOnly Property Group As ProcessingStepCategory Implements iProcessingStep.Group
    Public ReadOnly Property Color As Color Implements iProcessingStep.Color
    Public ReadOnly Property HasOptions As Boolean Implements iProcessingStep.HasOptions
    Public ReadOnly Property Type As ProcessingStepType Implements iProcessingStep.Type
        Get
            Return Me._ActionType
        End Get
    End Property

    Public Event OptionsChanged As iProcessingStep.OptionsChangedEventHandler Implements iProcessingStep.OptionsChanged
    ''' <summary>
    ''' Replaces the options without touching the editor. The handler is removed from the old object
    ''' first, so its later changes no longer raise this step's event. Convert.ChangeType throws
    ''' unless aOpt can be converted to the step's options type. Passing Nothing clears the options.
    ''' </summary>
    Public Sub SetOptionsWithoutUIPreparation(aOpt As ProcessingStepOptionsBase, Optional aAddHandler As Boolean = True)

        If Not Me._opt_internal Is Nothing Then RemoveHandler Me._opt_internal.OptionsChanged, AddressOf RaiseOptionsChanged
        If Not aOpt Is Nothing Then
            Me._opt_internal = CType(Convert.ChangeType(aOpt, _TypeOptions), ProcessingStepOptionsBase)
            If aAddHandler Then AddHandler Me._opt_internal.OptionsChanged, AddressOf RaiseOptionsChanged
        Else
            Me._opt_internal = Nothing
        End If

    End Sub

    Public Property Options As ProcessingStepOptionsBase Implements iProcessingStep.Options
        Get
            Return Me._opt_internal
        End Get
        Set(ByVal value As ProcessingStepOptionsBase)
            ' The value is ignored when the step currently has no options, so a step created while
            ' CreateVirtualized was set cannot get options through this setter.
            If Not Me._opt_internal Is Nothing Then
                Me.SetOptionsWithoutUIPreparation(value, True)
                Me.PrepareOptions()
            End If
        End Set
    End Property
    Protected _opt_internal As ProcessingStepOptionsBase

    Public Sub PrepareOptions()
        Dim editor As iOptionsUI

        If _opgs.ContainsKey(_TypeUI) Then

            'Can be Nothing due to memory releasing strategies
            If _opgs(_TypeUI) Is Nothing Then
                _opgs(_TypeUI) = CType(Activator.CreateInstance(_TypeUI), iOptionsUI)
            End If

            editor = _opgs(_TypeUI)
        Else
            editor = CType(Activator.CreateInstance(_TypeUI), iOptionsUI)
            _opgs.Add(_TypeUI, editor)
        End If

        ' The editor is shared, so this call replaces whichever step's options were loaded into it
        ' before.
        editor.Prepare(Me._opt_internal)

    End Sub

    Public ReadOnly Property OptionsUI As UserControl Implements iProcessingStep.OptionsUI
        Get
            Me.PrepareOptions()
            ' The cast requires the UI type to derive from UserControl.
            Return CType(_opgs(_TypeUI), UserControl)
        End Get
    End Property

End Class
