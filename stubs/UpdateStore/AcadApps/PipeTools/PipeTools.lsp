(princ "\nPipeTools loaded")
