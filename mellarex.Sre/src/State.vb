''' <summary>
''' Represents a named state whose entry and exit are announced through paired events: DoEnter
''' raises Activating then Activated, and DoExit and DoAbort raise Deactivating then Deactivated,
''' each skipping the second event when the shared arguments report Cancel. Every instance gets an
''' id from a shared counter, and Equals compares those ids.
''' </summary>
Public Class State

#Region " ENTER AND EXIT "

  Public Event Activating(ByVal sender As Object, ByVal e As StateEventArgs)
  Public Event Deactivated(ByVal sender As Object, ByVal e As StateEventArgs)
  Public Event Activated(ByVal sender As Object, ByVal e As StateEventArgs)
  Public Event Deactivating(ByVal sender As Object, ByVal e As StateEventArgs)

  Protected Sub OnActivating(ByVal e As StateEventArgs)
    RaiseEvent Activating(Me, e)
  End Sub
  Protected Sub OnActivated(ByVal e As StateEventArgs)
    RaiseEvent Activated(Me, e)
  End Sub
  Protected Sub OnDeactivating(ByVal e As StateEventArgs)
    RaiseEvent Deactivating(Me, e)
  End Sub
  Protected Sub OnDeactivated(ByVal e As StateEventArgs)
    RaiseEvent Deactivated(Me, e)
  End Sub

#End Region

#Region " CONSTRUCTOR AND PROPERTIES "

  Public Sub New(ByVal name As String)
    _name = name
    ' The counter is shared by all instances, so ids run 1, 2, 3 in creation order, and two
    ' states with the same name still differ.
    _uniqueId += 1
    Me._Id = _uniqueId
  End Sub
  Private _name As String
  Public ReadOnly Property Name() As String
    Get
      Return _name
    End Get
  End Property

  Public Overloads Function Equals(ByVal state As State) As Boolean
    Return Me._Id = state._Id
  End Function

#End Region

#Region " Operations "

  Public Sub DoEnter()
    Dim e As New StateEventArgs(Me, False)
    Me.OnActivating(e)
    If Not e.Cancel Then Me.OnActivated(e)
  End Sub

  Public Sub DoExit(ByVal nextState As State)
    ' The arguments carry the next state rather than this one, so exit handlers learn where
    ' control goes.
    Dim e As New StateEventArgs(nextState, False)
    Me.OnDeactivating(e)
    If Not e.Cancel Then Me.OnDeactivated(e)
  End Sub

  Public Sub DoAbort()
    ' Raises the same events as DoExit, but the arguments carry this state with Aborted set to
    ' True, so handlers can tell an abort from a normal exit.
    Dim e As New StateEventArgs(Me, True)
    Me.OnDeactivating(e)
    If Not e.Cancel Then Me.OnDeactivated(e)
  End Sub

#End Region

#Region " SHARED "

  Private Shared _uniqueId As Long
  Private _Id As Long

#End Region

End Class
