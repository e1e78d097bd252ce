#!/usr/bin/env bash
# Settings of this machine that the program expects of a Windows PC (run as root, idempotent; README "Running it").
set -u
