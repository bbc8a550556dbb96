Partial Class CFDi_Principal
    Inherits System.Windows.Forms.Form

End Class
