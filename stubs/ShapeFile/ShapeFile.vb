' Replacement of NetTopologySuite.IO.ShapeFile handing on to NetTopologySuite.IO.Esri.Shapefile.
