' Replacement of Triangle.NET handing on to NetTopologySuite's triangulation.
