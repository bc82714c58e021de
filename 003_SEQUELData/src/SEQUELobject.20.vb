Partial Public Class SEQUELobject
  Inherits System.MarshalByRefObject

End Class
