' Small working replacement of SharpAvi: an AVI (RIFF) writer.
