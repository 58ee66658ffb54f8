Imports System.Windows.Forms
Imports System.Net.NetworkInformation
Imports DevExpress.XtraBars

''' <summary>
''' Class to determine the network state (offline, highping or online)
''' </summary>
Public NotInheritable Class PingHelper

    'Image Cache
    Private Shared Online As Image = My.Resources.online
    Private Shared Offline As Image = My.Resources.offline
    Private Shared HighPing As Image = My.Resources.highping

    Private Shared SyncLockObj As New Object
    ''' <summary>
    ''' Each PingAsync call adds one entry. A batch ends when the completions reach this count, so
    ''' an address pinged before the last reply arrives joins the running batch.
    ''' </summary>
    Private Shared AddressRequests As New List(Of Tuple(Of String, PictureBox))
    Private Shared CompletedRequests As Integer = 0

    ''' <summary>
    ''' Only shared members are used, so no instance is ever created.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Represent a PingHelper Event Handler
    ''' </summary>
    ''' <param name="SentRequests">All completed Ping Requests</param>
    Public Delegate Sub RequestsCompletedEventHandler(ByVal SentRequests As Tuple(Of String, PictureBox)())

    ''' <summary>
    ''' Represent the PingHelper Event Handler
    ''' </summary>
    Public Shared Event RequestsCompleted As RequestsCompletedEventHandler

    ''' <summary>
    ''' Creates a new Ping Request
    ''' </summary>
    ''' <param name="Address">The Network Address</param>
    ''' <param name="Timeout">After this time it will return a timeout</param>
    ''' <param name="StatePictureBox">A Picturebox which can represent the state objects</param>
    Public Shared Sub PingAsync(ByVal Address As String, ByVal Timeout As Integer, ByVal StatePictureBox As PictureBox)

        Using Request As New Ping
            AddHandler Request.PingCompleted, AddressOf PingRequest_PingCompleted
            ' Added before SendAsync so the count already includes this request when its
            ' completion arrives.
            AddressRequests.Add(Tuple.Create(Address, StatePictureBox))
            ' The picture box is passed as the user state so the completion handler knows which
            ' icon to change.
            Request.SendAsync(Address, Timeout, StatePictureBox)
        End Using

    End Sub

    ''' <summary>
    ''' Handles the PingCompleted state
    ''' </summary>
    ''' <param name="sender">The object which created the Request</param>
    ''' <param name="e">The event arguments of the specified Request</param>
    Private Shared Sub PingRequest_PingCompleted(ByVal sender As Object, ByVal e As System.Net.NetworkInformation.PingCompletedEventArgs)


        'increase the counter
        CompletedRequests += 1

        'check whether all requests have completed
        If CompletedRequests >= AddressRequests.Count Then

            'All Requests were completed
            RaiseEvent RequestsCompleted(AddressRequests.ToArray)

            'clear data for the next requests
            AddressRequests.Clear()
            ' Reset together with the list so the next batch counts from zero.
            CompletedRequests = 0

        End If

        ' The batch event above is raised before the last reply's icon is set.
        If e.UserState IsNot Nothing Then

            ' Exact type match, so a subclass of PictureBox as user state is ignored.
            If e.UserState.GetType = GetType(PictureBox) Then

                Dim StatePictureBox As PictureBox = DirectCast(e.UserState, PictureBox)

                SyncLock SyncLockObj

                    ' A missing reply or any status other than Success, including a timeout,
                    ' counts as offline.
                    If e.Reply IsNot Nothing AndAlso e.Reply.Status = IPStatus.Success Then


                        ' Round trip in milliseconds: 124 shows online, 125 or more shows high
                        ' ping.
                        If e.Reply.RoundtripTime < 125 Then


                            StatePictureBox.Image = Online

                            ' The single button shows whichever reply was handled last, not the
                            ' whole batch.
                            frmMain.btConnect.Caption = "Online"
                            frmMain.btConnect.ItemAppearance.Normal.ForeColor = Color.White
                            frmMain.btConnect.ItemAppearance.Normal.BackColor = Color.Green


                        Else


                            StatePictureBox.Image = HighPing

                            frmMain.btConnect.Caption = "HighPing"
                            frmMain.btConnect.ItemAppearance.Normal.ForeColor = Color.White
                            frmMain.btConnect.ItemAppearance.Normal.BackColor = Color.Orange

                        End If

                    Else

                        StatePictureBox.Image = Offline

                        frmMain.btConnect.Caption = "Offline"
                        frmMain.btConnect.ItemAppearance.Normal.ForeColor = Color.White
                        frmMain.btConnect.ItemAppearance.Normal.BackColor = Color.Red


                    End If
                End SyncLock


            End If

        End If

    End Sub

End Class
