*SOLID,Solid fill
45,0,0,0,.125
*ANSI31,ANSI iron, brick, stone masonry
45,0,0,0,.125
*ANSI37,ANSI lead, zinc, magnesium
45,0,0,0,.125
135,0,0,0,.125
*DASH,Dashed lines
0,0,0,0,.125,.0625,-.0625
