Namespace calneRel


End Namespace
