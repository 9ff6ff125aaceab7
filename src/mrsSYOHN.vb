Imports GrapeCity.Win.MultiRow


Partial Public Class mrsSYOHN
    Inherits GrapeCity.Win.MultiRow.Template
End Class
