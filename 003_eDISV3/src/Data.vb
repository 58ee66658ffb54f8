' Bindable record for one row of work data, in which every value apart from Id is held as text.
' Each property setter stores its value and then raises PropertyChanged, so that bound controls
' can refresh the row. The event is raised even when the new value equals the old one. Apart from
' _Id, the backing fields are Public, so assigning them directly changes the value without any
' notification.
Imports System.Data.SqlClient
Imports System.ComponentModel

Public Class Data
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' This is the only private backing field in the class.
    ''' </summary>
    Private _Id As Integer
    Public Property Id() As Integer
        Get
            Return _Id
        End Get
        Set(ByVal value As Integer)
            _Id = value
            ' Listeners receive the lowercase name "id" for this property.
            NotifyPropertyChanged("id")
        End Set
    End Property


    ''' <summary>
    ''' Assigning this Public field directly skips the datework notification.
    ''' </summary>
    Public _datework As String
    Public Property datework() As String
        Get
            Return _datework
        End Get
        Set(ByVal value As String)
            _datework = value
            NotifyPropertyChanged("datework")
        End Set
    End Property

    Public _line As String
    Public Property line() As String
        Get
            Return _line
        End Get
        Set(ByVal value As String)
            _line = value
            NotifyPropertyChanged("line")
        End Set
    End Property

    Public _mat As String
    Public Property mat() As String
        Get
            Return _mat
        End Get
        Set(ByVal value As String)
            _mat = value
            NotifyPropertyChanged("mat")
        End Set
    End Property

    Public _model As String
    Public Property model() As String
        Get
            Return _model
        End Get
        Set(ByVal value As String)
            _model = value
            NotifyPropertyChanged("model")
        End Set
    End Property

    ''' <summary>
    ''' Each field from in1 to in6 and from out1 to out5 follows the same pattern: string storage
    ''' plus a notification on every set.
    ''' </summary>
    Public _in1 As String
    Public Property in1() As String
        Get
            Return _in1
        End Get
        Set(ByVal value As String)
            _in1 = value
            NotifyPropertyChanged("in1")
        End Set
    End Property

    Public _in2 As String
    Public Property in2() As String
        Get
            Return _in2
        End Get
        Set(ByVal value As String)
            _in2 = value
            NotifyPropertyChanged("in2")
        End Set
    End Property

    Public _in3 As String
    Public Property in3() As String
        Get
            Return _in3
        End Get
        Set(ByVal value As String)
            _in3 = value
            NotifyPropertyChanged("in3")
        End Set
    End Property

    Public _in4 As String
    Public Property in4() As String
        Get
            Return _in4
        End Get
        Set(ByVal value As String)
            _in4 = value
            NotifyPropertyChanged("in4")
        End Set
    End Property

    Public _out1 As String
    Public Property out1() As String
        Get
            Return _out1
        End Get
        Set(ByVal value As String)
            _out1 = value
            NotifyPropertyChanged("out1")
        End Set
    End Property

    Public _out2 As String
    Public Property out2() As String
        Get
            Return _out2
        End Get
        Set(ByVal value As String)
            _out2 = value
            NotifyPropertyChanged("out2")
        End Set
    End Property

    Public _in5 As String
    Public Property in5() As String
        Get
            Return _in5
        End Get
        Set(ByVal value As String)
            _in5 = value
            NotifyPropertyChanged("in5")
        End Set
    End Property

    Public _in6 As String
    Public Property in6() As String
        Get
            Return _in6
        End Get
        Set(ByVal value As String)
            _in6 = value
            NotifyPropertyChanged("in6")
        End Set
    End Property

    Public _out3 As String
    Public Property out3() As String
        Get
            Return _out3
        End Get
        Set(ByVal value As String)
            _out3 = value
            NotifyPropertyChanged("out3")
        End Set
    End Property

    Public _out4 As String
    Public Property out4() As String
        Get
            Return _out4
        End Get
        Set(ByVal value As String)
            _out4 = value
            NotifyPropertyChanged("out4")
        End Set
    End Property

    Public _out5 As String
    Public Property out5() As String
        Get
            Return _out5
        End Get
        Set(ByVal value As String)
            _out5 = value
            NotifyPropertyChanged("out5")
        End Set
    End Property

    ''' <summary>
    ''' Held as text like the other fields, so no date parsing or validation happens here.
    ''' </summary>
    Public _date_sys As String
    Public Property date_sys() As String
        Get
            Return _date_sys
        End Get
        Set(ByVal value As String)
            _date_sys = value
            NotifyPropertyChanged("date_sys")
        End Set
    End Property

    ''' <summary>
    ''' Plain text field, with no check that the value names a known user.
    ''' </summary>
    Public _user_add As String
    Public Property user_add() As String
        Get
            Return _user_add
        End Get
        Set(ByVal value As String)
            _user_add = value
            NotifyPropertyChanged("user_add")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Me is passed as the sender, and when no handler is attached, RaiseEvent does nothing.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal name As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub

    ''' <summary>
    ''' This field has no property wrapper, so changing it never raises PropertyChanged.
    ''' </summary>
    Public _Progress As Double
End Class
