' Stand-in for DevExpress XtraEditors repository items (the editors' Properties), editor buttons and
' masks. Properties forward what the program reads back to the Windows Forms control underneath;
' button and display settings that only style the original editors are kept and ignored.
Imports System.Collections
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Mask

Namespace DevExpress.XtraEditors

    Public Enum ImageLocation
        MiddleCenter
    End Enum

    Namespace Controls
        Public Enum ButtonPredefines
            Combo
            Clear
        End Enum

        Public Class EditorButton
            Public ReadOnly Property Kind As ButtonPredefines
            Public Sub New()
            End Sub
            Public Sub New(kind As ButtonPredefines)
                Me.Kind = kind
            End Sub
            ''' <summary>
            ''' Every argument after kind is dropped in this stub, whereas the library's
            ''' EditorButton keeps caption, width, enabled and visible state, image, shortcut,
            ''' tooltip and tag as properties.
            ''' </summary>
            Public Sub New(kind As ButtonPredefines, caption As String, width As Integer, enabled As Boolean, visible As Boolean,
                           isLeft As Boolean, imageLocation As ImageLocation, image As Image, shortcut As Utils.KeyShortcut,
                           appearance As Utils.SerializableAppearanceObject, toolTip As String, tag As Object,
                           superTip As Object, enableImageTransparency As Boolean)
                Me.Kind = kind
            End Sub
        End Class
    End Namespace

    Namespace Mask
        ''' <summary>
        ''' Only None and RegEx exist in this stub; the library's MaskType also offers numeric,
        ''' date-time and simple masks, among others.
        ''' </summary>
        Public Enum MaskType
            None
            RegEx
        End Enum

        Public Class MaskProperties
            Public Property EditMask As String = ""
            Public Property MaskType As MaskType
            Public Property ShowPlaceHolders As Boolean = True
            Public Property UseMaskAsDisplayFormat As Boolean

            ' A RegEx mask lets through only text that can still grow into a full match.
            Friend Function Accepts(text As String) As Boolean
                Return MaskType <> MaskType.RegEx OrElse text.Length = 0 OrElse New PartialRegex(EditMask).CanGrowInto(text)
            End Function
        End Class

        ' A small backtracking matcher for the regular expressions the masks use (literals, \d \w \s,
        ' [..] and [^..] sets, groups, |, ?, *, +, {n}, {n,m}). Running out of text counts as success,
        ' so it answers whether the text is a prefix of some match.
        Friend Class PartialRegex
            Private Class Node
                Public Test As Func(Of Char, Boolean) ' a single character when set
                Public Alt As Boolean                 ' items are alternatives, else a sequence
                Public Repeat As Boolean, Min, Max As Integer
                Public ReadOnly Items As New List(Of Node)
            End Class

            Private ReadOnly p As String
            Private i As Integer
            Private ReadOnly root As Node

            Public Sub New(pattern As String)
                p = pattern
                root = ParseAlt()
            End Sub

            Public Function CanGrowInto(s As String) As Boolean
                Return Match(root, s, 0, Function(q) q = s.Length)
            End Function

            Private Function ParseAlt() As Node
                Dim n As New Node With {.Alt = True}
                n.Items.Add(ParseSeq())
                While i < p.Length AndAlso p(i) = "|"c
                    i += 1
                    n.Items.Add(ParseSeq())
                End While
                Return n
            End Function

            Private Function ParseSeq() As Node
                Dim n As New Node
                While i < p.Length AndAlso p(i) <> "|"c AndAlso p(i) <> ")"c
                    Dim a = ParseAtom()
                    If i < p.Length AndAlso "?*+{".IndexOf(p(i)) >= 0 Then
                        Dim r As New Node With {.Repeat = True, .Max = Integer.MaxValue}
                        r.Items.Add(a)
                        Select Case p(i)
                            Case "?"c : r.Max = 1
                            Case "+"c : r.Min = 1
                            Case "{"c
                                Dim j = p.IndexOf("}"c, i), parts = p.Substring(i + 1, j - i - 1).Split(","c)
                                r.Min = CInt(parts(0))
                                r.Max = If(parts.Length = 1, r.Min, If(parts(1) = "", Integer.MaxValue, CInt(parts(1))))
                                i = j
                        End Select
                        i += 1
                        a = r
                    End If
                    n.Items.Add(a)
                End While
                Return n
            End Function

            Private Function ParseAtom() As Node
                Dim c = p(i)
                i += 1
                Select Case c
                    Case "("c
                        If p.Substring(i).StartsWith("?:") Then i += 2
                        Dim g = ParseAlt()
                        i += 1
                        Return g
                    Case "["c
                        Dim neg = p(i) = "^"c
                        If neg Then i += 1
                        Dim tests As New List(Of Func(Of Char, Boolean))
                        Do
                            tests.Add(CharTest())
                        Loop Until p(i) = "]"c
                        i += 1
                        Return New Node With {.Test = Function(ch) tests.Any(Function(t) t(ch)) Xor neg}
                    Case "."c
                        Return New Node With {.Test = Function(ch) ch <> vbLf}
                    Case Else
                        i -= 1
                        Return New Node With {.Test = CharTest()}
                End Select
            End Function

            Private Function CharTest() As Func(Of Char, Boolean)
                Dim c = p(i)
                i += 1
                If c <> "\"c Then Return Function(ch) ch = c
                c = p(i)
                i += 1
                Select Case c
                    Case "d"c : Return AddressOf Char.IsDigit
                    Case "w"c : Return Function(ch) Char.IsLetterOrDigit(ch) OrElse ch = "_"c
                    Case "s"c : Return AddressOf Char.IsWhiteSpace
                    Case Else : Return Function(ch) ch = c
                End Select
            End Function

            Private Function Match(n As Node, s As String, pos As Integer, k As Func(Of Integer, Boolean)) As Boolean
                If n.Test IsNot Nothing Then Return pos = s.Length OrElse (n.Test(s(pos)) AndAlso k(pos + 1))
                If n.Alt Then Return n.Items.Any(Function(a) Match(a, s, pos, k))
                If n.Repeat Then Return Rep(n, 0, s, pos, k)
                Return Sequence(n, 0, s, pos, k)
            End Function

            Private Function Sequence(n As Node, idx As Integer, s As String, pos As Integer, k As Func(Of Integer, Boolean)) As Boolean
                If idx = n.Items.Count Then Return k(pos)
                Return Match(n.Items(idx), s, pos, Function(q) Sequence(n, idx + 1, s, q, k))
            End Function

            Private Function Rep(n As Node, count As Integer, s As String, pos As Integer, k As Func(Of Integer, Boolean)) As Boolean
                If count >= n.Min AndAlso k(pos) Then Return True
                ' An iteration that takes no text only counts towards the minimum, so loops end.
                Return count < n.Max AndAlso Match(n.Items(0), s, pos, Function(q) (q > pos OrElse count < n.Min) AndAlso Rep(n, count + 1, s, q, k))
            End Function
        End Class
    End Namespace

    Namespace Repository
        ' What every editor's Properties offers: initialisation brackets, buttons and mask.
        Public Class RepositoryItem
            Implements ISupportInitialize
            Public ReadOnly Property Buttons As New List(Of EditorButton)
            Public ReadOnly Property Mask As New MaskProperties
            ''' <summary>
            ''' Both brackets are empty here, so each property set reaches the Windows Forms control
            ''' at once; the library's item holds back its change notifications until EndInit.
            ''' </summary>
            Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            End Sub
            Public Sub EndInit() Implements ISupportInitialize.EndInit
            End Sub
        End Class

        Public Class RepositoryItemTextEdit
            Inherits RepositoryItem
            Private ReadOnly box As TextBox
            Friend Sub New(box As TextBox)
                Me.box = box
            End Sub
            Public Property [ReadOnly] As Boolean
                Get
                    Return box.ReadOnly
                End Get
                Set(value As Boolean)
                    box.ReadOnly = value
                End Set
            End Property
            Public Property MaxLength As Integer
                Get
                    Return box.MaxLength
                End Get
                Set(value As Integer)
                    box.MaxLength = value
                End Set
            End Property
            Public Property PasswordChar As Char
                Get
                    Return box.PasswordChar
                End Get
                Set(value As Char)
                    box.PasswordChar = value
                End Set
            End Property
            Public Property ContextMenuStrip As ContextMenuStrip
                Get
                    Return box.ContextMenuStrip
                End Get
                Set(value As ContextMenuStrip)
                    box.ContextMenuStrip = value
                End Set
            End Property
        End Class

        Public Class RepositoryItemSpinEdit
            Inherits RepositoryItem
            Private ReadOnly spin As NumericUpDown
            Friend Sub New(spin As NumericUpDown)
                Me.spin = spin
            End Sub
            ''' <summary>
            ''' Forwarded straight to NumericUpDown, so MinValue and MaxValue both left at zero pin
            ''' the value to zero, whereas the library's spin editor treats zero for both as no
            ''' limits at all.
            ''' </summary>
            Public Property MinValue As Decimal
                Get
                    Return spin.Minimum
                End Get
                Set(value As Decimal)
                    spin.Minimum = value
                End Set
            End Property
            Public Property MaxValue As Decimal
                Get
                    Return spin.Maximum
                End Get
                Set(value As Decimal)
                    spin.Maximum = value
                End Set
            End Property
            ' The text part of the spin box.
            Public Property MaxLength As Integer
                Get
                    Return spin.Controls.OfType(Of TextBox).First().MaxLength
                End Get
                Set(value As Integer)
                    spin.Controls.OfType(Of TextBox).First().MaxLength = value
                End Set
            End Property
        End Class

        Public Class RepositoryItemDateEdit
            Inherits RepositoryItem
            Public ReadOnly Property DisplayFormat As New Utils.FormatInfo
            Public ReadOnly Property EditFormat As New Utils.FormatInfo
            ''' <summary>
            ''' Typed as a plain RepositoryItem with no time settings of its own; in the library
            ''' this is a time editor's properties object.
            ''' </summary>
            Public ReadOnly Property VistaTimeProperties As New RepositoryItem
        End Class

        Public Class RepositoryItemComboBox
            Inherits RepositoryItem
            Public ReadOnly Property Items As ComboBoxItemCollection
            Friend Sub New(combo As ComboBox)
                Items = New ComboBoxItemCollection(combo)
            End Sub
        End Class

        ' The ComboBoxEdit's item list, kept by the ComboBox underneath.
        Public Class ComboBoxItemCollection
            Implements IEnumerable
            Private ReadOnly combo As ComboBox
            Friend Sub New(combo As ComboBox)
                Me.combo = combo
            End Sub
            Public Sub BeginUpdate()
                combo.BeginUpdate()
            End Sub
            Public Sub EndUpdate()
                combo.EndUpdate()
            End Sub
            Public Function Add(item As Object) As Integer
                Return combo.Items.Add(item)
            End Function
            Public Sub Remove(item As Object)
                combo.Items.Remove(item)
            End Sub
            Public Sub Clear()
                combo.Items.Clear()
            End Sub
            Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
                Return combo.Items.GetEnumerator()
            End Function
        End Class
    End Namespace

End Namespace
