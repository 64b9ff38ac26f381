#!/bin/sh
# Stand-in for the engine's editor launcher, which is not rebuilt here: it names the world it would open.
echo "Launching world TEMPLATEWORLD"
