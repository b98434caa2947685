#!/bin/sh
# Stand-in batch: sends Shrean.Txt (EAN items) to the Sharp register with SharpCom.
cd "$(dirname "$0")" && exec ./SharpCom Shrean.Txt
