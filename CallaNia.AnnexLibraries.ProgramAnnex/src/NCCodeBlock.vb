''' <summary>
''' Class to handle NC code block data.
''' </summary>
''' <example>
''' <code language="VB">
''' Dim line As String = "N100 (SAMPLE) G40 G17 G90 G21"
''' Dim block As New ProgramAnnex.NcCodeBlock(line)
'''
''' Debug.Print(block.MinimumData)
''' 'Output: "G40G17G90G21"
''' </code>
''' </example>
Public Class NcCodeBlock
#Region "Code block data"

    ''' <summary>
    ''' The minimum data is the NC code with white space, sequence number,
    ''' comment, feed rate and spindle speed information removed.
    ''' </summary>
    Public ReadOnly Property MinimumData() As String
        Get
            Return _MinimumData
        End Get
    End Property

    Private _MinimumData As String

    ''' <summary>
    ''' The original block data that was provided to the constructor.
    ''' </summary>
    Public ReadOnly Property OriginalBlock() As String
        Get
            Return _OriginalBlock
        End Get
    End Property

    Private _OriginalBlock As String

    ''' <summary>
    ''' The essential data is the original block data with leading and
    ''' trailing white space removed, as well as all interior white space,
    ''' plus it excludes the sequence number.
    ''' </summary>
    Public ReadOnly Property EssentialData() As String
        Get
            Return _EssentialData
        End Get
    End Property

    Private _EssentialData As String

    ''' <summary>
    ''' The original block data with leading and trailing white space removed.
    ''' </summary>
    Public ReadOnly Property TrimmedData() As String
        Get
            Return _TrimmedData
        End Get
    End Property

    Private _TrimmedData As String

#End Region

#Region "Common code block properties"

    ''' <summary>
    ''' The comment, if any, contained in the original block data.
    ''' </summary>
    Public ReadOnly Property Comment() As String
        Get
            Return _Comment
        End Get
    End Property

    Private _Comment As String

    ''' <summary>
    ''' The sequence number, if any, in the original block data.
    ''' </summary>
    Public ReadOnly Property SequenceNumber() As Integer
        Get
            Return _SequenceNumber
        End Get
    End Property

    Private _SequenceNumber As Integer

    ''' <summary>
    ''' The feedrate, if any, contained in the original block data.
    ''' </summary>
    ''' <remarks>
    ''' Defaults to zero if there is no feedrate.
    ''' </remarks>
    Public ReadOnly Property Feedrate() As Double
        Get
            Return _Feedrate
        End Get
    End Property

    Private _Feedrate As Double

    ''' <summary>
    ''' The spindle speed, if any, contained in the original block data.
    ''' </summary>
    ''' <remarks>
    ''' Defaults to zero if there is no spindle speed.
    ''' </remarks>
    Public ReadOnly Property SpindleSpeed() As Integer
        Get
            Return _SpindleSpeed
        End Get
    End Property

    Private _SpindleSpeed As Integer

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Analyzes the original code block.
    ''' </summary>
    ''' <param name="text">The NC code block.</param>
    ''' <example>
    ''' <code language="VB">
    ''' Dim line As String = "N100 (SAMPLE) G40 G17 G90 G21"
    ''' Dim block As New ProgramAnnex.NcCodeBlock(line)
    '''
    ''' Debug.Print(block.MinimumData)
    ''' 'Output: "G40G17G90G21"
    ''' </code>
    ''' </example>
    Public Sub New(text As String)
        ' Parses one block once. Every property is a read-only snapshot of that parse, made
        ' with the NCCodeUtilities codes in effect at construction time.
        _OriginalBlock = text

        _TrimmedData = _OriginalBlock.Trim
        ' White space is removed first, so the patterns see 'F 100' and 'S 500' as 'F100' and
        ' 'S500'.
        _EssentialData = NCCodeUtilities.RemoveWhiteSpace(_TrimmedData)
        ' EssentialData keeps the comment. For the example line it is '(SAMPLE)G40G17G90G21'
        ' and SequenceNumber is 100. SequenceNumber stays 0 when there is no number or it does
        ' not parse.
        _EssentialData = NCCodeUtilities.StripSequenceNumber(_EssentialData, _SequenceNumber)
        ' The comment is taken after white-space removal, so '(SAMPLE TEXT)' is stored as
        ' '(SAMPLETEXT)', and Comment stays Nothing without one. It is removed before feedrate
        ' and spindle speed, so an 'F' or 'S' value inside it is not read as one.
        _MinimumData = NCCodeUtilities.StripComment(_EssentialData, _Comment)
        _MinimumData = NCCodeUtilities.StripFeedrate(_MinimumData, _Feedrate)
        _MinimumData = NCCodeUtilities.StripSpindleSpeed(_MinimumData, _SpindleSpeed)
    End Sub

#End Region

End Class
