(princ "\nDemoPlan loaded")
