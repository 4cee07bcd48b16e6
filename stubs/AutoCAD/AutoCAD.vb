' Plain stand-in of the CAD host: AutoCAD, Civil 3D and AecPropDataMgd APIs over an in-memory drawing.
