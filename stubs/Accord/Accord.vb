' Small working replacement of the Accord.NET pieces the code calls (genetic algorithm, Nelder-Mead, KD-tree).
