' Holds the shared enumerations and one marker attribute. There are column types for dynamic data,
' operators for combining conditions, the source of a processing object, the category a processing
' step is grouped under, and the kind of step. Several members carry System.ComponentModel
' Description and Category attributes, which give each value display text separate from its
' identifier. DDBPropertyAttribute can only be placed on properties and exposes a shared Default
' instance for its IsDefaultAttribute override.
Imports System.ComponentModel


''' <summary>
''' Specifies dynamic data column types
''' </summary>
Public Enum DynamicDataColumnType As Integer
    ''' <summary>
    ''' Explicit values 0 to 5 fix each member's number, and the brackets let keyword names such as
    ''' String, Integer and Boolean be used as members.
    ''' </summary>
    [String] = 0
    [Integer] = 1
    [Boolean] = 2
    [DateTime] = 3
    [ByteArray] = 4
    Color = 5
End Enum

''' <summary>
''' AttributeUsage limits this attribute to properties; it holds no data, so only its presence on a
''' property carries meaning.
''' </summary>
<System.AttributeUsage(System.AttributeTargets.Property)> _
Public Class DDBPropertyAttribute
    Inherits Attribute
    ''' <summary>
    ''' Shared instance that IsDefaultAttribute passes to Equals.
    ''' </summary>
    Public Shared ReadOnly [Default] As New DDBPropertyAttribute()

    Public Sub New()
    End Sub

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Return True
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return MyBase.GetHashCode()
    End Function 'GetHashCode
    ''' <summary>
    ''' The result comes straight from the Equals override above, so changing Equals changes what
    ''' counts as the default attribute.
    ''' </summary>
    Public Overrides Function IsDefaultAttribute() As Boolean
        Return Equals([Default])
    End Function 'IsDefaultAttribute
End Class

''' <summary>
''' Specifies condition logic operators
''' </summary>
Public Enum ConditionLogicOperator As Integer
    ''' <summary>
    ''' Description gives the mixed-case display text; the brackets on the member names are needed
    ''' because Or, And and Xor are Visual Basic keywords.
    ''' </summary>
    <Description("Or")> _
    [OR] = 0
    <Description("And")> _
    [AND] = 1
    <Description("Xor")> _
    [XOR] = 2
End Enum

''' <summary>
''' Specifies processing object source 
''' </summary>
Public Enum ProcessingObjectSource As Integer
    ' The P.O.'s source is a file on a file storage / disk.
    File = 0
    ' The P.O.'s source is a block of data in RAM.
    Memory
    ' The P.O.'s source is a web page (located on a server.)
    Web
    ' The P.O.'s source is a DBMS
    Database
    ' Miscellaneous
    Misc
    ' Reserved
    Reserved
End Enum

''' <summary>
''' Specifies Processing Step Group Category
''' </summary>
<Serializable(), _
Reflection.Obfuscation(ApplyToMembers:=True, Exclude:=True)> _
Public Enum ProcessingStepCategory As Integer

    ''' <summary>
    ''' Each member carries a short caption in Category and a longer explanation in Description, so
    ''' display text can differ from the identifier, for example Rotate &amp; Flip for
    ''' GeometricTransforms.
    ''' </summary>
    <Category("Miscellaneous")> _
    <Description("Miscellaneous actions.")> _
    Misc = 0

    <Category("Conditions")> _
    <Description("Conditions (checks) are special actions that do not modify the file in any way, but rather inspect and check it for meeting the specified criteria, and based on the result of this check change the flow of the actions that follow. If the file passed the check, all condition's ""children"" actions will be performed, otherwise they will be ignored.")> _
    Conditions = 1

    <Category("Watermark / Overlay")> _
   <Description("Use layers to selectively apply various effects to an image by applying them to only certain pixels and/or region(s). Different watermarking actions can be found here as well.")> _
    Layers = 2

    <Category("File Tools")> _
    <Description("All actions for working with files directly, such as saving the current result of processing to a file.")> _
    FileTools = 3

    ''' <summary>
    ''' Values jump from 3 to 10 here and later skip 20, so the numbers do not form a dense range
    ''' and cannot be treated as contiguous indexes.
    ''' </summary>
    <Category("Channels")> _
    <Description("Perform operations on image's channels / components such Red, Green, Blue, Saturation, Lightness, etc.")> _
    Channels = 10

    <Category("Adjustments")> _
    <Description("Perform various color-related adjustments like Brightness, Contrast, Saturation, Exposure, Gamma, Vibrance, etc.")> _
    Adjustments = 11

    <Category("Levels & Curves")> _
    <Description("Use Levels and Curves actions to alter a whole range of values within image's individual channels / components like R, G, and B channels, or Saturation and Lightness components.")> _
    LevelsCurves = 12

    <Category("Colors")> _
    <Description("Various color-related actions and effects: Colorize, Posterize, Grayscale, etc.")> _
    Colors = 13

    <Category("Convolution")> _
    <Description("Various convolution, sharpening, blurring, and edge-detection filters.")> _
    Convolution = 14

    <Category("Resize & Crop")> _
    <Description("Resize, rescale, shrink, upscale, and crop images with actions found in this category.")> _
    ResizeCrop = 15

    <Category("Rotate & Flip")> _
    <Description("Affine geometric transformations: flips, rotations, reflections, shears (skewing).")> _
    GeometricTransforms = 16

    <Category("Distortions")> _
    <Description("Different morphing and displacement filters like fish eye, bulge, and waves.")> _
    DistortionFilters = 17

    <Category("Effects")> _
    <Description("Different creative effects.")> _
    Effects = 18

    <Category("Artistic")> _
    <Description("Various artistic paint-like and photo-like filters.")> _
    Artistic = 19

    ''' <summary>
    ''' BlurSharpen is 21 because 20 is left unassigned; casting 20 to this enum gives a value with
    ''' no named member.
    ''' </summary>
    <Category("Sharpen & Blur")> _
    <Description("Various sharpening, blurring, and smoothing convolution actions.")> _
    BlurSharpen = 21

    <Category("Photo")> _
    <Description("Various photo-related actions: sharpening, sepia, autoadjust, noise removal.")> _
    Photo = 22

    <Category("Noise")> _
    <Description("Various noise reduction and addition actions.")> _
    Noise = 23

    <Category("Alpha / Opacity")> _
    <Description("Actions that let you modify image opacity / transparency  via the alpha channel.")> _
    Opacity = 24

    <Category("Morphology")> _
    <Description("Various mathematical morphology filters.")> _
    Morphology = 25


End Enum
''' <summary>
''' Type of Processing Step
''' </summary>
Public Enum ProcessingStepType
    ' Action
    StreamAction = 0
    ' Action
    FileAction
    ' Condition
    Condition
    ' Read Action
    ReadAction
    ' Write Action
    WriteAction
    ' Layer [Deprecated]
    [Layer]
    ' Misc Action
    MiscAction
    ' An action able to handle all input files at once
    MultiFile
    ''' <summary>
    ''' Numbering is implicit from StreamAction = 0, so MultiFile is 7, this is 8 and Reserved3 is
    ''' 9; inserting a member above shifts every later value.
    ''' </summary>
    Reserved2
    Reserved3
End Enum
