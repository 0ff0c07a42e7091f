Partial Public Class DeleteRecipe
End Class
