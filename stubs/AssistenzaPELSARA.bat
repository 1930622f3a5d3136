#!/bin/sh
echo "{1}" >> AssistenzaPELSARA.log
# Stand-in for the help desk script that a PELSARA site keeps in C:\pelsara\HelpDesk, which hands the name in
# line 2 to the remote assistance tool: here it only records that name in AssistenzaPELSARA.log.
