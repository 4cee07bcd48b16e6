' Stand-in of the host's RoadsDrainsCommunicator library (pipe and pit records).
