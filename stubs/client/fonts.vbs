' Stand-in for the client's fonts setup: it installs no font; the real script is not part of this repository.
