' Stand-in for Syvoza.slTools, the maker's tool library, which no registry serves. It holds only
' the members that extExportSrv calls.

Namespace Syvoza.slTools

    Public Class cTools

        Public Shared Function IsInteger(ByVal value As String) As Boolean
            Dim n As Integer
            Return Integer.TryParse(value, n)
        End Function

        ''' <summary>
        ''' The base URL of the update server, from the environment variable SYVOZA_INFO_URL
        ''' (for example http://127.0.0.1:8000); empty when it is not set.
        ''' </summary>
        Public Shared Function SyvozaInfoURL() As String
            Return If(Environment.GetEnvironmentVariable("SYVOZA_INFO_URL"), "").TrimEnd("/"c)
        End Function

    End Class

    Public Enum SyvozaMessageBoxButtons
        OK = MessageBoxButtons.OK
    End Enum

    Public Class SyvozaMessage

        Public Shared Function Show(ByVal message As String, ByVal title As String) As DialogResult
            Return MessageBox.Show(message, title)
        End Function

        Public Shared Function Show(ByVal message As String, ByVal detail As String, ByVal title As String) As DialogResult
            Return MessageBox.Show(message & Environment.NewLine & detail, title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Function

        Public Shared Function Show(ByVal message As String, ByVal title As String, ByVal buttons As SyvozaMessageBoxButtons,
                                    ByVal icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(message, title, CType(buttons, MessageBoxButtons), icon)
        End Function

    End Class

    ''' <summary>
    ''' Builds one line of values joined by a separator; Nothing stands as an empty value.
    ''' </summary>
    Public Class cStringSeparator

        Private ReadOnly separator As String
        Private ReadOnly elements As New List(Of String)

        Public Sub New(ByVal separator As String)
            Me.separator = separator
        End Sub

        Public Sub AddElement(ByVal value As Object)
            elements.Add(If(value Is Nothing, "", value.ToString()))
        End Sub

        Public Function Build() As String
            Return String.Join(separator, elements)
        End Function

        Public Sub Clean()
            elements.Clear()
        End Sub

    End Class

End Namespace
