' Defines the contract a data screen fulfils: exposing its form, showing, filtering and changing
' records passed as Collection items, refreshing a subordinate DataTable and supplying a
' JpDataInput.
Imports System.Data.OleDb

Public Interface IJpDataShow
    Function GetForm() As Form
    Sub ShowData()
    Sub FilterData()
    Sub AddData()
    Sub EditData()
    Sub DeleteData()

    Sub CallAddData(newItem As Collection)
    Sub CallEditData(newItem As Collection, oldItem As Collection)
    Sub CallDeleteData(oldItem As Collection)

    Function handleDelete(oldData As Collection) As Boolean
    Function handleEdit(newItem As Collection, oldData As Collection) As Boolean

    Function RefreshSubData() As DataTable
    Function diData() As JpDataInput
End Interface
