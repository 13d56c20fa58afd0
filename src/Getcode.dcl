GetCode : dialog {
  label = "Code";
  : edit_box { key = "code"; label = "Code:"; edit_width = 30; }
  ok_cancel;
}
