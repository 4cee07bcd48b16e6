' Replacement of DotSpatial.Projections handing on to ProjNET.
