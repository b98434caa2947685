#!/bin/sh
# Stand-in batch: sends Shrplu.Txt (PLU items) to the Sharp register with SharpCom.
cd "$(dirname "$0")" && exec ./SharpCom Shrplu.Txt
